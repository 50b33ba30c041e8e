<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutForm
    Inherits DevExpress.XtraEditors.XtraForm

    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AboutForm))
        Me.OkButton = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControl = New DevExpress.XtraLayout.LayoutControl()
        Me.InfoTreeList = New DevExpress.XtraTreeList.TreeList()
        Me.NameColumn = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.ValueColumn = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.BarManager = New DevExpress.XtraBars.BarManager(Me.components)
        Me.TopDock = New DevExpress.XtraBars.BarDockControl()
        Me.BottomDock = New DevExpress.XtraBars.BarDockControl()
        Me.LeftDock = New DevExpress.XtraBars.BarDockControl()
        Me.RightDock = New DevExpress.XtraBars.BarDockControl()
        Me.InfoMemo = New DevExpress.XtraEditors.MemoEdit()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.RootGroup = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ButtonSpaceItem = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.OkButtonItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ButtonRowSpaceItem = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.TitleLabelItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.InfoMemoItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.MemoSpaceItem = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.TreeListItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.TreeSpaceItem = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.m_svg = New DevExpress.Utils.SvgImageCollection(Me.components)
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl.SuspendLayout()
        CType(Me.InfoTreeList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InfoMemo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RootGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ButtonSpaceItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OkButtonItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ButtonRowSpaceItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TitleLabelItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InfoMemoItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MemoSpaceItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TreeListItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TreeSpaceItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.m_svg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(496, 329)
        Me.OkButton.Name = "butOK"
        Me.OkButton.Size = New System.Drawing.Size(88, 26)
        Me.OkButton.StyleController = Me.LayoutControl
        Me.OkButton.TabIndex = 42
        Me.OkButton.Text = "&OK"
        '
        'LayoutControl
        '
        Me.LayoutControl.Controls.Add(Me.InfoTreeList)
        Me.LayoutControl.Controls.Add(Me.InfoMemo)
        Me.LayoutControl.Controls.Add(Me.TitleLabel)
        Me.LayoutControl.Controls.Add(Me.OkButton)
        Me.LayoutControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl.Location = New System.Drawing.Point(0, 103)
        Me.LayoutControl.Name = "mainLayout"
        Me.LayoutControl.Root = Me.RootGroup
        Me.LayoutControl.Size = New System.Drawing.Size(596, 367)
        Me.LayoutControl.TabIndex = 43
        Me.LayoutControl.Text = "mainLayout"
        '
        'InfoTreeList
        '
        Me.InfoTreeList.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.NameColumn, Me.ValueColumn})
        Me.InfoTreeList.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoTreeList.Location = New System.Drawing.Point(12, 38)
        Me.InfoTreeList.MenuManager = Me.BarManager
        Me.InfoTreeList.Name = "treeAbout"
        Me.InfoTreeList.Size = New System.Drawing.Size(572, 208)
        Me.InfoTreeList.TabIndex = 45
        '
        'NameColumn
        '
        Me.NameColumn.Caption = "属性"
        Me.NameColumn.FieldName = "Attribute"
        Me.NameColumn.Name = "colAttribute"
        Me.NameColumn.Visible = True
        Me.NameColumn.VisibleIndex = 0
        '
        'ValueColumn
        '
        Me.ValueColumn.Caption = "Value"
        Me.ValueColumn.FieldName = "Value"
        Me.ValueColumn.Name = "colValue"
        Me.ValueColumn.Visible = True
        Me.ValueColumn.VisibleIndex = 1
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
        Me.TopDock.Size = New System.Drawing.Size(596, 0)
        '
        'BottomDock
        '
        Me.BottomDock.CausesValidation = False
        Me.BottomDock.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomDock.Location = New System.Drawing.Point(0, 470)
        Me.BottomDock.Manager = Me.BarManager
        Me.BottomDock.Size = New System.Drawing.Size(596, 0)
        '
        'LeftDock
        '
        Me.LeftDock.CausesValidation = False
        Me.LeftDock.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftDock.Location = New System.Drawing.Point(0, 0)
        Me.LeftDock.Manager = Me.BarManager
        Me.LeftDock.Size = New System.Drawing.Size(0, 470)
        '
        'RightDock
        '
        Me.RightDock.CausesValidation = False
        Me.RightDock.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightDock.Location = New System.Drawing.Point(596, 0)
        Me.RightDock.Manager = Me.BarManager
        Me.RightDock.Size = New System.Drawing.Size(0, 470)
        '
        'InfoMemo
        '
        Me.InfoMemo.Location = New System.Drawing.Point(12, 257)
        Me.InfoMemo.Name = "memoCopyright"
        Me.InfoMemo.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoMemo.Properties.Appearance.Options.UseFont = True
        Me.InfoMemo.Properties.ReadOnly = True
        Me.InfoMemo.Size = New System.Drawing.Size(572, 59)
        Me.InfoMemo.StyleController = Me.LayoutControl
        Me.InfoMemo.TabIndex = 44
        '
        'TitleLabel
        '
        Me.TitleLabel.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(12, 10)
        Me.TitleLabel.Name = "labelProduct"
        Me.TitleLabel.Size = New System.Drawing.Size(400, 24)
        Me.TitleLabel.TabIndex = 43
        Me.TitleLabel.Text = "Product Version {0}"
        '
        'RootGroup
        '
        Me.RootGroup.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.RootGroup.GroupBordersVisible = False
        Me.RootGroup.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ButtonSpaceItem, Me.OkButtonItem, Me.ButtonRowSpaceItem, Me.TitleLabelItem, Me.InfoMemoItem, Me.MemoSpaceItem, Me.TreeListItem, Me.TreeSpaceItem})
        Me.RootGroup.Name = "layoutControlGroup1"
        Me.RootGroup.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 8, 10)
        Me.RootGroup.Size = New System.Drawing.Size(596, 367)
        Me.RootGroup.TextVisible = False
        '
        'ButtonSpaceItem
        '
        Me.ButtonSpaceItem.AllowHotTrack = False
        Me.ButtonSpaceItem.Location = New System.Drawing.Point(404, 0)
        Me.ButtonSpaceItem.Name = "layoutControlItemOkButton"
        Me.ButtonSpaceItem.Size = New System.Drawing.Size(172, 28)
        Me.ButtonSpaceItem.TextSize = New System.Drawing.Size(0, 0)
        '
        'OkButtonItem
        '
        Me.OkButtonItem.Control = Me.OkButton
        Me.OkButtonItem.Location = New System.Drawing.Point(484, 319)
        Me.OkButtonItem.MaxSize = New System.Drawing.Size(92, 30)
        Me.OkButtonItem.MinSize = New System.Drawing.Size(92, 30)
        Me.OkButtonItem.Name = "emptySpaceItemLeft"
        Me.OkButtonItem.Size = New System.Drawing.Size(92, 30)
        Me.OkButtonItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.OkButtonItem.TextSize = New System.Drawing.Size(0, 0)
        Me.OkButtonItem.TextVisible = False
        '
        'ButtonRowSpaceItem
        '
        Me.ButtonRowSpaceItem.AllowHotTrack = False
        Me.ButtonRowSpaceItem.Location = New System.Drawing.Point(0, 319)
        Me.ButtonRowSpaceItem.Name = "emptySpaceItemTop"
        Me.ButtonRowSpaceItem.Size = New System.Drawing.Size(484, 30)
        Me.ButtonRowSpaceItem.TextSize = New System.Drawing.Size(0, 0)
        '
        'TitleLabelItem
        '
        Me.TitleLabelItem.Control = Me.TitleLabel
        Me.TitleLabelItem.Location = New System.Drawing.Point(0, 0)
        Me.TitleLabelItem.MaxSize = New System.Drawing.Size(0, 28)
        Me.TitleLabelItem.MinSize = New System.Drawing.Size(24, 28)
        Me.TitleLabelItem.Name = "layoutControlItemProduct"
        Me.TitleLabelItem.Size = New System.Drawing.Size(404, 28)
        Me.TitleLabelItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.TitleLabelItem.TextSize = New System.Drawing.Size(0, 0)
        Me.TitleLabelItem.TextVisible = False
        '
        'InfoMemoItem
        '
        Me.InfoMemoItem.Control = Me.InfoMemo
        Me.InfoMemoItem.Location = New System.Drawing.Point(0, 247)
        Me.InfoMemoItem.MaxSize = New System.Drawing.Size(0, 63)
        Me.InfoMemoItem.MinSize = New System.Drawing.Size(14, 63)
        Me.InfoMemoItem.Name = "emptySpaceItemMiddle1"
        Me.InfoMemoItem.Size = New System.Drawing.Size(576, 63)
        Me.InfoMemoItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.InfoMemoItem.TextSize = New System.Drawing.Size(0, 0)
        Me.InfoMemoItem.TextVisible = False
        '
        'MemoSpaceItem
        '
        Me.MemoSpaceItem.AllowHotTrack = False
        Me.MemoSpaceItem.Location = New System.Drawing.Point(0, 310)
        Me.MemoSpaceItem.MaxSize = New System.Drawing.Size(0, 9)
        Me.MemoSpaceItem.MinSize = New System.Drawing.Size(104, 9)
        Me.MemoSpaceItem.Name = "layoutControlItemLogo"
        Me.MemoSpaceItem.Size = New System.Drawing.Size(576, 9)
        Me.MemoSpaceItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.MemoSpaceItem.TextSize = New System.Drawing.Size(0, 0)
        '
        'TreeListItem
        '
        Me.TreeListItem.Control = Me.InfoTreeList
        Me.TreeListItem.Location = New System.Drawing.Point(0, 28)
        Me.TreeListItem.MinSize = New System.Drawing.Size(104, 24)
        Me.TreeListItem.Name = "layoutControlItem2"
        Me.TreeListItem.Size = New System.Drawing.Size(576, 212)
        Me.TreeListItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.TreeListItem.TextSize = New System.Drawing.Size(0, 0)
        Me.TreeListItem.TextVisible = False
        '
        'TreeSpaceItem
        '
        Me.TreeSpaceItem.AllowHotTrack = False
        Me.TreeSpaceItem.Location = New System.Drawing.Point(0, 240)
        Me.TreeSpaceItem.MaxSize = New System.Drawing.Size(0, 7)
        Me.TreeSpaceItem.MinSize = New System.Drawing.Size(104, 7)
        Me.TreeSpaceItem.Name = "emptySpaceItem1"
        Me.TreeSpaceItem.Size = New System.Drawing.Size(576, 7)
        Me.TreeSpaceItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.TreeSpaceItem.TextSize = New System.Drawing.Size(0, 0)
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.BackColor = System.Drawing.Color.Black
        Me.LogoPictureBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.LogoPictureBox.Image = CType(resources.GetObject("pictureBoxForm.Image"), System.Drawing.Image)
        Me.LogoPictureBox.Location = New System.Drawing.Point(0, 0)
        Me.LogoPictureBox.Margin = New System.Windows.Forms.Padding(0)
        Me.LogoPictureBox.Name = "pictureBoxForm"
        Me.LogoPictureBox.Size = New System.Drawing.Size(596, 103)
        Me.LogoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.LogoPictureBox.TabIndex = 44
        Me.LogoPictureBox.TabStop = False
        '
        'm_svg
        '
        Me.m_svg.Add("bindunknown", "res_bindunknown")
        Me.m_svg.Add("Info", CType(resources.GetObject("m_svg.Images"), DevExpress.Utils.Svg.SvgImage))
        Me.m_svg.Add("ClickableLink", CType(resources.GetObject("m_svg.Images1"), DevExpress.Utils.Svg.SvgImage))
        Me.m_svg.Add("HtmlEditor.Tasks.StyleManager", "res_stylesheetmanager")
        Me.m_svg.Add("Branch.MoveTo", CType(resources.GetObject("m_svg.Images2"), DevExpress.Utils.Svg.SvgImage))
        Me.m_svg.Add("CardsView", "DevExpress.XtraSpreadsheet.Controls.Dialogs.res_insertsparklines_cardsview")
        Me.m_svg.Add("ColorBindingProperty.16x16", "DevExpress.XtraSpreadsheet.Controls.Dialogs.res_linechartstyleselector_16x16")
        Me.m_svg.Add("ColorBindingProperty.32x32", CType(resources.GetObject("m_svg.Images3"), DevExpress.Utils.Svg.SvgImage))
        '
        'AboutForm
        '
        Me.AcceptButton = Me.OkButton
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(596, 470)
        Me.ControlBox = False
        Me.Controls.Add(Me.LayoutControl)
        Me.Controls.Add(Me.LogoPictureBox)
        Me.Controls.Add(Me.LeftDock)
        Me.Controls.Add(Me.RightDock)
        Me.Controls.Add(Me.BottomDock)
        Me.Controls.Add(Me.TopDock)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "AboutForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "{0}"
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl.ResumeLayout(False)
        CType(Me.InfoTreeList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InfoMemo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RootGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ButtonSpaceItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OkButtonItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ButtonRowSpaceItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TitleLabelItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InfoMemoItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MemoSpaceItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TreeListItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TreeSpaceItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.m_svg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents OkButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents RootGroup As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ButtonSpaceItem As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents InfoMemo As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents OkButtonItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ButtonRowSpaceItem As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents TitleLabelItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents InfoMemoItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents MemoSpaceItem As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents InfoTreeList As DevExpress.XtraTreeList.TreeList
    Friend WithEvents TreeListItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents NameColumn As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents ValueColumn As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents TreeSpaceItem As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents m_svg As DevExpress.Utils.SvgImageCollection
    Friend WithEvents BarManager As DevExpress.XtraBars.BarManager
    Friend WithEvents TopDock As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BottomDock As DevExpress.XtraBars.BarDockControl
    Friend WithEvents LeftDock As DevExpress.XtraBars.BarDockControl
    Friend WithEvents RightDock As DevExpress.XtraBars.BarDockControl
End Class
