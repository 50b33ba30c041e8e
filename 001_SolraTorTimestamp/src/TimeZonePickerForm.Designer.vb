<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend NotInheritable Class TimeZonePickerForm
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Me.components IsNot Nothing Then
            Me.components.Dispose()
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TimeZonePickerForm))
        Me.LayoutControl = New DevExpress.XtraLayout.LayoutControl()
        Me.TimeZoneTree = New DevExpress.XtraTreeList.TreeList()
        Me.ValueColumn = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.NameColumn = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.StateImages = New DevExpress.Utils.SvgImageCollection(Me.components)
        Me.CancelDialogButton = New DevExpress.XtraEditors.SimpleButton()
        Me.OkButton = New DevExpress.XtraEditors.SimpleButton()
        Me.LocalButton = New DevExpress.XtraEditors.SimpleButton()
        Me.UtcButton = New DevExpress.XtraEditors.SimpleButton()
        Me.RootGroup = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.TreeItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ButtonRowSpacer = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.CancelButtonItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.OkSpacerItem = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.OkButtonItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LocalButtonItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LocalSpacerItem = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.FillerItem = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.UtcButtonItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.DockManager = New DevExpress.XtraBars.BarManager(Me.components)
        Me.TopDock = New DevExpress.XtraBars.BarDockControl()
        Me.BottomDock = New DevExpress.XtraBars.BarDockControl()
        Me.LeftDock = New DevExpress.XtraBars.BarDockControl()
        Me.RightDock = New DevExpress.XtraBars.BarDockControl()
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl.SuspendLayout()
        CType(Me.TimeZoneTree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StateImages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RootGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TreeItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ButtonRowSpacer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CancelButtonItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OkSpacerItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OkButtonItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LocalButtonItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LocalSpacerItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FillerItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UtcButtonItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DockManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl
        '
        Me.LayoutControl.Controls.Add(Me.TimeZoneTree)
        Me.LayoutControl.Controls.Add(Me.CancelDialogButton)
        Me.LayoutControl.Controls.Add(Me.OkButton)
        Me.LayoutControl.Controls.Add(Me.LocalButton)
        Me.LayoutControl.Controls.Add(Me.UtcButton)
        Me.LayoutControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl.Name = "LayoutControl"
        Me.LayoutControl.Root = Me.RootGroup
        Me.LayoutControl.Size = New System.Drawing.Size(749, 423)
        Me.LayoutControl.TabIndex = 0
        Me.LayoutControl.Text = "LayoutControl1"
        '
        'TimeZoneTree
        '
        Me.TimeZoneTree.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TimeZoneTree.ColumnPanelRowHeight = 22
        Me.TimeZoneTree.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.ValueColumn, Me.NameColumn})
        Me.TimeZoneTree.Location = New System.Drawing.Point(12, 12)
        Me.TimeZoneTree.MenuManager = Me.DockManager
        Me.TimeZoneTree.Name = "macsList"
        Me.TimeZoneTree.OptionsBehavior.PopulateServiceColumns = True
        Me.TimeZoneTree.OptionsView.ShowFilterPanelMode = DevExpress.XtraTreeList.ShowFilterPanelMode.Never
        Me.TimeZoneTree.OptionsView.ShowIndentAsRowStyle = True
        Me.TimeZoneTree.OptionsView.ShowIndicator = False
        Me.TimeZoneTree.OptionsView.ShowVertLines = False
        Me.TimeZoneTree.PreviewFieldName = "Text"
        Me.TimeZoneTree.RowHeight = 22
        Me.TimeZoneTree.Size = New System.Drawing.Size(725, 359)
        Me.TimeZoneTree.StateImageList = Me.StateImages
        Me.TimeZoneTree.TabIndex = 49
        '
        'ValueColumn
        '
        Me.ValueColumn.Caption = "Label"
        Me.ValueColumn.FieldName = "Label"
        Me.ValueColumn.Name = "treeListColumn7"
        Me.ValueColumn.OptionsColumn.AllowEdit = False
        Me.ValueColumn.OptionsColumn.AllowMove = False
        Me.ValueColumn.OptionsColumn.AllowSort = False
        Me.ValueColumn.Visible = True
        Me.ValueColumn.VisibleIndex = 1
        Me.ValueColumn.Width = 402
        '
        'NameColumn
        '
        Me.NameColumn.Caption = "cmAppName"
        Me.NameColumn.FieldName = "Value"
        Me.NameColumn.MinWidth = 200
        Me.NameColumn.Name = "treeListColumn8"
        Me.NameColumn.OptionsColumn.AllowEdit = False
        Me.NameColumn.OptionsColumn.AllowMove = False
        Me.NameColumn.OptionsColumn.AllowSort = False
        Me.NameColumn.Visible = True
        Me.NameColumn.VisibleIndex = 0
        Me.NameColumn.Width = 200
        '
        'StateImages
        '
        Me.StateImages.Add("clock", CType(resources.GetObject("resource.svg"), DevExpress.Utils.Svg.SvgImage))
        Me.StateImages.Add("globe", CType(resources.GetObject("resource.svg1"), DevExpress.Utils.Svg.SvgImage))
        Me.StateImages.Add("clear", CType(resources.GetObject("resource.svg2"), DevExpress.Utils.Svg.SvgImage))
        Me.StateImages.Add("bullet", CType(resources.GetObject("resource.svg3"), DevExpress.Utils.Svg.SvgImage))
        Me.StateImages.Add("cross", CType(resources.GetObject("resource.svg4"), DevExpress.Utils.Svg.SvgImage))
        Me.StateImages.Add("tick", CType(resources.GetObject("resource.svg5"), DevExpress.Utils.Svg.SvgImage))
        Me.StateImages.Add("dateandtime", CType(resources.GetObject("resource.svg6"), DevExpress.Utils.Svg.SvgImage))
        Me.StateImages.Add("earth", CType(resources.GetObject("resource.svg7"), DevExpress.Utils.Svg.SvgImage))
        Me.StateImages.Add("return", CType(resources.GetObject("resource.svg8"), DevExpress.Utils.Svg.SvgImage))
        '
        'CancelDialogButton
        '
        Me.CancelDialogButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelDialogButton.Location = New System.Drawing.Point(641, 385)
        Me.CancelDialogButton.Name = "btnCancel"
        Me.CancelDialogButton.Size = New System.Drawing.Size(96, 26)
        Me.CancelDialogButton.StyleController = Me.LayoutControl
        Me.CancelDialogButton.TabIndex = 50
        Me.CancelDialogButton.Text = "Cancel"
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(537, 385)
        Me.OkButton.Name = "btnUpdate"
        Me.OkButton.Size = New System.Drawing.Size(96, 26)
        Me.OkButton.StyleController = Me.LayoutControl
        Me.OkButton.TabIndex = 51
        Me.OkButton.Text = "Update"
        '
        'LocalButton
        '
        Me.LocalButton.Location = New System.Drawing.Point(12, 385)
        Me.LocalButton.Name = "btnSetToDefault"
        Me.LocalButton.Size = New System.Drawing.Size(96, 26)
        Me.LocalButton.StyleController = Me.LayoutControl
        Me.LocalButton.TabIndex = 52
        Me.LocalButton.Text = "SetToDefault"
        '
        'UtcButton
        '
        Me.UtcButton.Location = New System.Drawing.Point(116, 385)
        Me.UtcButton.Name = "btnExportData"
        Me.UtcButton.Size = New System.Drawing.Size(97, 26)
        Me.UtcButton.StyleController = Me.LayoutControl
        Me.UtcButton.TabIndex = 53
        Me.UtcButton.Text = "ExportData"
        '
        'RootGroup
        '
        Me.RootGroup.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.RootGroup.GroupBordersVisible = False
        Me.RootGroup.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.TreeItem, Me.ButtonRowSpacer, Me.CancelButtonItem, Me.OkSpacerItem, Me.OkButtonItem, Me.LocalButtonItem, Me.LocalSpacerItem, Me.FillerItem, Me.UtcButtonItem})
        Me.RootGroup.Name = "Root"
        Me.RootGroup.Size = New System.Drawing.Size(749, 423)
        Me.RootGroup.TextVisible = False
        '
        'TreeItem
        '
        Me.TreeItem.Control = Me.TimeZoneTree
        Me.TreeItem.Location = New System.Drawing.Point(0, 0)
        Me.TreeItem.Name = "layoutControlItem3"
        Me.TreeItem.Size = New System.Drawing.Size(729, 363)
        Me.TreeItem.TextSize = New System.Drawing.Size(0, 0)
        Me.TreeItem.TextVisible = False
        '
        'ButtonRowSpacer
        '
        Me.ButtonRowSpacer.AllowHotTrack = False
        Me.ButtonRowSpacer.Location = New System.Drawing.Point(0, 363)
        Me.ButtonRowSpacer.MaxSize = New System.Drawing.Size(0, 10)
        Me.ButtonRowSpacer.MinSize = New System.Drawing.Size(104, 10)
        Me.ButtonRowSpacer.Name = "emptySpaceItem1"
        Me.ButtonRowSpacer.Size = New System.Drawing.Size(729, 10)
        Me.ButtonRowSpacer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.ButtonRowSpacer.TextSize = New System.Drawing.Size(0, 0)
        '
        'CancelButtonItem
        '
        Me.CancelButtonItem.Control = Me.CancelDialogButton
        Me.CancelButtonItem.Location = New System.Drawing.Point(629, 373)
        Me.CancelButtonItem.MaxSize = New System.Drawing.Size(100, 30)
        Me.CancelButtonItem.MinSize = New System.Drawing.Size(100, 30)
        Me.CancelButtonItem.Name = "layoutControlItem4"
        Me.CancelButtonItem.Size = New System.Drawing.Size(100, 30)
        Me.CancelButtonItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.CancelButtonItem.TextSize = New System.Drawing.Size(0, 0)
        Me.CancelButtonItem.TextVisible = False
        '
        'OkSpacerItem
        '
        Me.OkSpacerItem.AllowHotTrack = False
        Me.OkSpacerItem.Location = New System.Drawing.Point(625, 373)
        Me.OkSpacerItem.MaxSize = New System.Drawing.Size(4, 0)
        Me.OkSpacerItem.MinSize = New System.Drawing.Size(4, 24)
        Me.OkSpacerItem.Name = "emptySpaceItem2"
        Me.OkSpacerItem.Size = New System.Drawing.Size(4, 30)
        Me.OkSpacerItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.OkSpacerItem.TextSize = New System.Drawing.Size(0, 0)
        '
        'OkButtonItem
        '
        Me.OkButtonItem.Control = Me.OkButton
        Me.OkButtonItem.Location = New System.Drawing.Point(525, 373)
        Me.OkButtonItem.MaxSize = New System.Drawing.Size(100, 30)
        Me.OkButtonItem.MinSize = New System.Drawing.Size(100, 30)
        Me.OkButtonItem.Name = "layoutControlItem5"
        Me.OkButtonItem.Size = New System.Drawing.Size(100, 30)
        Me.OkButtonItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.OkButtonItem.TextSize = New System.Drawing.Size(0, 0)
        Me.OkButtonItem.TextVisible = False
        '
        'LocalButtonItem
        '
        Me.LocalButtonItem.Control = Me.LocalButton
        Me.LocalButtonItem.Location = New System.Drawing.Point(0, 373)
        Me.LocalButtonItem.MaxSize = New System.Drawing.Size(100, 30)
        Me.LocalButtonItem.MinSize = New System.Drawing.Size(100, 30)
        Me.LocalButtonItem.Name = "layoutControlItem6"
        Me.LocalButtonItem.Size = New System.Drawing.Size(100, 30)
        Me.LocalButtonItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LocalButtonItem.TextSize = New System.Drawing.Size(0, 0)
        Me.LocalButtonItem.TextVisible = False
        '
        'LocalSpacerItem
        '
        Me.LocalSpacerItem.AllowHotTrack = False
        Me.LocalSpacerItem.Location = New System.Drawing.Point(100, 373)
        Me.LocalSpacerItem.MaxSize = New System.Drawing.Size(4, 0)
        Me.LocalSpacerItem.MinSize = New System.Drawing.Size(4, 24)
        Me.LocalSpacerItem.Name = "emptySpaceItem4"
        Me.LocalSpacerItem.Size = New System.Drawing.Size(4, 30)
        Me.LocalSpacerItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LocalSpacerItem.TextSize = New System.Drawing.Size(0, 0)
        '
        'FillerItem
        '
        Me.FillerItem.AllowHotTrack = False
        Me.FillerItem.Location = New System.Drawing.Point(205, 373)
        Me.FillerItem.Name = "emptySpaceItem5"
        Me.FillerItem.Size = New System.Drawing.Size(320, 30)
        Me.FillerItem.TextSize = New System.Drawing.Size(0, 0)
        '
        'UtcButtonItem
        '
        Me.UtcButtonItem.Control = Me.UtcButton
        Me.UtcButtonItem.Location = New System.Drawing.Point(104, 373)
        Me.UtcButtonItem.MinSize = New System.Drawing.Size(79, 26)
        Me.UtcButtonItem.Name = "layoutControlItem7"
        Me.UtcButtonItem.Size = New System.Drawing.Size(101, 30)
        Me.UtcButtonItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.UtcButtonItem.TextSize = New System.Drawing.Size(0, 0)
        Me.UtcButtonItem.TextVisible = False
        '
        'DockManager
        '
        Me.DockManager.DockControls.Add(Me.TopDock)
        Me.DockManager.DockControls.Add(Me.BottomDock)
        Me.DockManager.DockControls.Add(Me.LeftDock)
        Me.DockManager.DockControls.Add(Me.RightDock)
        Me.DockManager.Form = Me
        '
        'TopDock
        '
        Me.TopDock.CausesValidation = False
        Me.TopDock.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopDock.Location = New System.Drawing.Point(0, 0)
        Me.TopDock.Manager = Me.DockManager
        Me.TopDock.Size = New System.Drawing.Size(749, 0)
        '
        'BottomDock
        '
        Me.BottomDock.CausesValidation = False
        Me.BottomDock.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomDock.Location = New System.Drawing.Point(0, 423)
        Me.BottomDock.Manager = Me.DockManager
        Me.BottomDock.Size = New System.Drawing.Size(749, 0)
        '
        'LeftDock
        '
        Me.LeftDock.CausesValidation = False
        Me.LeftDock.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftDock.Location = New System.Drawing.Point(0, 0)
        Me.LeftDock.Manager = Me.DockManager
        Me.LeftDock.Size = New System.Drawing.Size(0, 423)
        '
        'RightDock
        '
        Me.RightDock.CausesValidation = False
        Me.RightDock.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightDock.Location = New System.Drawing.Point(749, 0)
        Me.RightDock.Manager = Me.DockManager
        Me.RightDock.Size = New System.Drawing.Size(0, 423)
        '
        'TimeZonePickerForm
        '
        Me.AcceptButton = Me.OkButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelDialogButton
        Me.ClientSize = New System.Drawing.Size(749, 423)
        Me.Controls.Add(Me.LayoutControl)
        Me.Controls.Add(Me.LeftDock)
        Me.Controls.Add(Me.RightDock)
        Me.Controls.Add(Me.BottomDock)
        Me.Controls.Add(Me.TopDock)
        Me.IconOptions.SvgImage = CType(resources.GetObject("FrmTimeZones.IconOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.Name = "TimeZonePickerForm"
        Me.Text = "Time Zones"
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl.ResumeLayout(False)
        CType(Me.TimeZoneTree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StateImages, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RootGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TreeItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ButtonRowSpacer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CancelButtonItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OkSpacerItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OkButtonItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LocalButtonItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LocalSpacerItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FillerItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UtcButtonItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DockManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents RootGroup As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents TimeZoneTree As DevExpress.XtraTreeList.TreeList
    Friend WithEvents ValueColumn As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents NameColumn As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents TreeItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CancelDialogButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents OkButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LocalButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ButtonRowSpacer As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents CancelButtonItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents OkSpacerItem As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents OkButtonItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LocalButtonItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents StateImages As DevExpress.Utils.SvgImageCollection
    Friend WithEvents UtcButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LocalSpacerItem As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents FillerItem As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents UtcButtonItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents DockManager As DevExpress.XtraBars.BarManager
    Friend WithEvents TopDock As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BottomDock As DevExpress.XtraBars.BarDockControl
    Friend WithEvents LeftDock As DevExpress.XtraBars.BarDockControl
    Friend WithEvents RightDock As DevExpress.XtraBars.BarDockControl
End Class
