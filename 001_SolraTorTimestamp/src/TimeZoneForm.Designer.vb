<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class TimeZoneForm
    Inherits DevExpress.XtraEditors.XtraForm

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TimeZoneForm))
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.TimeZoneTree = New DevExpress.XtraTreeList.TreeList()
        Me.ValueColumn = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.NameColumn = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.svgImageCollection2 = New DevExpress.Utils.SvgImageCollection(Me.components)
        Me.CloseButton = New DevExpress.XtraEditors.SimpleButton()
        Me.RootGroup = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem4 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.BarDockControl8 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl11 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl4 = New DevExpress.XtraBars.BarDockControl()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.TimeZoneTree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.svgImageCollection2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RootGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.TimeZoneTree)
        Me.LayoutControl1.Controls.Add(Me.CloseButton)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.RootGroup
        Me.LayoutControl1.Size = New System.Drawing.Size(820, 510)
        Me.LayoutControl1.TabIndex = 10
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'TimeZoneTree
        '
        Me.TimeZoneTree.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TimeZoneTree.ColumnPanelRowHeight = 22
        Me.TimeZoneTree.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.ValueColumn, Me.NameColumn})
        Me.TimeZoneTree.Cursor = System.Windows.Forms.Cursors.Default
        Me.TimeZoneTree.Location = New System.Drawing.Point(12, 12)
        Me.TimeZoneTree.MenuManager = Me.BarManager1
        Me.TimeZoneTree.Name = "TimeZoneTree"
        Me.TimeZoneTree.OptionsBehavior.PopulateServiceColumns = True
        Me.TimeZoneTree.OptionsView.ShowFilterPanelMode = DevExpress.XtraTreeList.ShowFilterPanelMode.Never
        Me.TimeZoneTree.OptionsView.ShowIndentAsRowStyle = True
        Me.TimeZoneTree.OptionsView.ShowIndicator = False
        Me.TimeZoneTree.OptionsView.ShowVertLines = False
        Me.TimeZoneTree.PreviewFieldName = "Delta"
        Me.TimeZoneTree.RowHeight = 22
        Me.TimeZoneTree.Size = New System.Drawing.Size(796, 448)
        Me.TimeZoneTree.StateImageList = Me.svgImageCollection2
        Me.TimeZoneTree.TabIndex = 10
        '
        'ValueColumn
        '
        Me.ValueColumn.Caption = "Descripcion"
        Me.ValueColumn.FieldName = "Valor"
        Me.ValueColumn.Name = "Column1"
        Me.ValueColumn.OptionsColumn.AllowEdit = False
        Me.ValueColumn.OptionsColumn.AllowMove = False
        Me.ValueColumn.OptionsColumn.AllowSort = False
        Me.ValueColumn.Visible = True
        Me.ValueColumn.VisibleIndex = 1
        Me.ValueColumn.Width = 355
        '
        'NameColumn
        '
        Me.NameColumn.Caption = "Item"
        Me.NameColumn.FieldName = "Id"
        Me.NameColumn.MinWidth = 200
        Me.NameColumn.Name = "NameColumn"
        Me.NameColumn.OptionsColumn.AllowEdit = False
        Me.NameColumn.OptionsColumn.AllowMove = False
        Me.NameColumn.OptionsColumn.AllowSort = False
        Me.NameColumn.Visible = True
        Me.NameColumn.VisibleIndex = 0
        Me.NameColumn.Width = 323
        '
        'svgImageCollection2
        '
        Me.svgImageCollection2.Add("icons8-gear", CType(resources.GetObject("svgImageCollection2.Images"), DevExpress.Utils.Svg.SvgImage))
        Me.svgImageCollection2.Add("icons8-survey", CType(resources.GetObject("svgImageCollection2.Images1"), DevExpress.Utils.Svg.SvgImage))
        Me.svgImageCollection2.Add("icons8-today-24", CType(resources.GetObject("svgImageCollection2.Images2"), DevExpress.Utils.Svg.SvgImage))
        Me.svgImageCollection2.Add("icons8-garantia", CType(resources.GetObject("svgImageCollection2.Images3"), DevExpress.Utils.Svg.SvgImage))
        Me.svgImageCollection2.Add("icons8-information", CType(resources.GetObject("svgImageCollection2.Images4"), DevExpress.Utils.Svg.SvgImage))
        Me.svgImageCollection2.Add("icons8-code", CType(resources.GetObject("svgImageCollection2.Images5"), DevExpress.Utils.Svg.SvgImage))
        Me.svgImageCollection2.Add("icons8-bar-24", CType(resources.GetObject("svgImageCollection2.Images6"), DevExpress.Utils.Svg.SvgImage))
        Me.svgImageCollection2.Add("icons8-more-details", CType(resources.GetObject("svgImageCollection2.Images7"), DevExpress.Utils.Svg.SvgImage))
        Me.svgImageCollection2.Add("icons8-movie-24", CType(resources.GetObject("svgImageCollection2.Images8"), DevExpress.Utils.Svg.SvgImage))
        '
        'CloseButton
        '
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.Location = New System.Drawing.Point(712, 472)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(96, 26)
        Me.CloseButton.StyleController = Me.LayoutControl1
        Me.CloseButton.TabIndex = 11
        Me.CloseButton.Text = "Cerrar"
        '
        'RootGroup
        '
        Me.RootGroup.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.RootGroup.GroupBordersVisible = False
        Me.RootGroup.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem3, Me.LayoutControlItem2, Me.EmptySpaceItem4, Me.EmptySpaceItem3})
        Me.RootGroup.Name = "Root"
        Me.RootGroup.Size = New System.Drawing.Size(820, 510)
        Me.RootGroup.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.TimeZoneTree
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem3.Name = "GridControlCancelaciones"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(800, 452)
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.CloseButton
        Me.LayoutControlItem2.Location = New System.Drawing.Point(700, 460)
        Me.LayoutControlItem2.MaxSize = New System.Drawing.Size(100, 30)
        Me.LayoutControlItem2.MinSize = New System.Drawing.Size(100, 30)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(100, 30)
        Me.LayoutControlItem2.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextVisible = False
        '
        'EmptySpaceItem4
        '
        Me.EmptySpaceItem4.AllowHotTrack = False
        Me.EmptySpaceItem4.Location = New System.Drawing.Point(0, 460)
        Me.EmptySpaceItem4.Name = "LayoutControlItem2"
        Me.EmptySpaceItem4.Size = New System.Drawing.Size(700, 30)
        Me.EmptySpaceItem4.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(0, 452)
        Me.EmptySpaceItem3.MaxSize = New System.Drawing.Size(0, 8)
        Me.EmptySpaceItem3.MinSize = New System.Drawing.Size(10, 8)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(800, 8)
        Me.EmptySpaceItem3.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'BarManager1
        '
        Me.BarManager1.DockControls.Add(Me.BarDockControl8)
        Me.BarManager1.DockControls.Add(Me.BarDockControl11)
        Me.BarManager1.DockControls.Add(Me.BarDockControl3)
        Me.BarManager1.DockControls.Add(Me.BarDockControl4)
        Me.BarManager1.Form = Me
        '
        'BarDockControl8
        '
        Me.BarDockControl8.CausesValidation = False
        Me.BarDockControl8.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl8.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl8.Manager = Me.BarManager1
        Me.BarDockControl8.Size = New System.Drawing.Size(820, 0)
        '
        'BarDockControl11
        '
        Me.BarDockControl11.CausesValidation = False
        Me.BarDockControl11.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl11.Location = New System.Drawing.Point(0, 510)
        Me.BarDockControl11.Manager = Me.BarManager1
        Me.BarDockControl11.Size = New System.Drawing.Size(820, 0)
        '
        'BarDockControl3
        '
        Me.BarDockControl3.CausesValidation = False
        Me.BarDockControl3.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl3.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl3.Manager = Me.BarManager1
        Me.BarDockControl3.Size = New System.Drawing.Size(0, 510)
        '
        'BarDockControl4
        '
        Me.BarDockControl4.CausesValidation = False
        Me.BarDockControl4.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl4.Location = New System.Drawing.Point(820, 0)
        Me.BarDockControl4.Manager = Me.BarManager1
        Me.BarDockControl4.Size = New System.Drawing.Size(0, 510)
        '
        'TimeZoneForm
        '
        Me.AcceptButton = Me.CloseButton
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(820, 510)
        Me.Controls.Add(Me.LayoutControl1)
        Me.Controls.Add(Me.BarDockControl3)
        Me.Controls.Add(Me.BarDockControl4)
        Me.Controls.Add(Me.BarDockControl11)
        Me.Controls.Add(Me.BarDockControl8)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IconOptions.Icon = CType(resources.GetObject("ee.IconOptions.Icon"), System.Drawing.Icon)
        Me.IconOptions.SvgImage = CType(resources.GetObject("ee.IconOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ee"
        Me.ShowInTaskbar = False
        Me.Text = "Información del Serivodr"
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.TimeZoneTree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.svgImageCollection2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RootGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents TimeZoneTree As DevExpress.XtraTreeList.TreeList
    Friend WithEvents ValueColumn As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents NameColumn As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents CloseButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents RootGroup As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem4 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents svgImageCollection2 As DevExpress.Utils.SvgImageCollection
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents BarDockControl8 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl11 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl4 As DevExpress.XtraBars.BarDockControl
End Class
