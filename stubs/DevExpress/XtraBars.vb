' Stand-in for DevExpress controls: XtraBars bars, items and popup menus as WinForms tool strips, and the TabPane.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports DevExpress.Utils

Namespace DevExpress.XtraBars
    Public Enum BarDockStyle
        Top
        Bottom
    End Enum

    Public Enum BarCanDockStyle
        Bottom
    End Enum

    Public Enum BarLinkUserDefines
        PaintStyle
    End Enum

    Public Enum BarItemPaintStyle
        CaptionGlyph
    End Enum

    ''' <summary>Turns its bars into strips on Form: MainMenu a MenuStrip, StatusBar a StatusStrip, the others ToolStrips;
    ''' built once the designer is done (EndInit) or when the form's handle is created.</summary>
    Public Class BarManager
        Inherits Component
        Implements ISupportInitialize

        Private _form As Control
        Private _initializing As Boolean
        Private _built As Boolean

        Public Sub New(container As IContainer)
            container?.Add(Me)
        End Sub

        Public ReadOnly Property Bars As New List(Of Bar)
        Public ReadOnly Property Items As New List(Of BarItem)
        Public ReadOnly Property DockControls As New List(Of BarDockControl)
        Public Property MainMenu As Bar
        Public Property StatusBar As Bar
        Public Property AllowCustomization As Boolean
        Public Property AllowQuickCustomization As Boolean
        Public Property MaxItemId As Integer

        Public Property Form As Control
            Get
                Return _form
            End Get
            Set(value As Control)
                _form = value
                AddHandler value.HandleCreated, Sub() Build()
                AddHandler value.KeyDown, AddressOf OnFormKeyDown
                If TypeOf value Is System.Windows.Forms.Form Then CType(value, System.Windows.Forms.Form).KeyPreview = True
                If value.IsHandleCreated Then Build()
            End Set
        End Property

        Private Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Private Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            Build()
        End Sub

        Private Sub Build()
            If _built OrElse _initializing OrElse _form Is Nothing Then Return
            _built = True
            For Each bar In Bars
                Dim strip As ToolStrip
                If bar Is MainMenu Then
                    strip = New MenuStrip()
                ElseIf bar Is StatusBar Then
                    strip = New StatusStrip()
                Else
                    strip = New ToolStrip()
                End If
                strip.Dock = If(bar.DockStyle = BarDockStyle.Bottom, DockStyle.Bottom, DockStyle.Top)
                AddLinks(strip.Items, bar.LinksPersistInfo, TypeOf strip Is MenuStrip)
                Dim host = DockControls.FirstOrDefault(Function(d) d.Dock = strip.Dock)
                If host Is Nothing Then
                    _form.Controls.Add(strip)
                Else
                    host.Controls.Add(strip)
                    host.Height = host.Controls.Cast(Of Control)().Sum(Function(c) c.Height)
                End If
                If TypeOf strip Is MenuStrip AndAlso TypeOf _form Is System.Windows.Forms.Form Then CType(_form, System.Windows.Forms.Form).MainMenuStrip = CType(strip, MenuStrip)
            Next
        End Sub

        ''' <summary>An item's ItemShortcut pressed anywhere in the form clicks the item.</summary>
        Private Sub OnFormKeyDown(sender As Object, e As KeyEventArgs)
            Dim item = Items.OfType(Of BarButtonItem)().FirstOrDefault(Function(i) i.ItemShortcut IsNot Nothing AndAlso i.ItemShortcut.Key = e.KeyData AndAlso i.Enabled)
            If item Is Nothing Then Return
            e.Handled = True
            e.SuppressKeyPress = True
            item.PerformClick()
        End Sub

        ''' <summary>Adds a strip item per link, with a separator before each link that begins a group.</summary>
        Friend Shared Sub AddLinks(items As ToolStripItemCollection, links As List(Of LinkPersistInfo), inMenu As Boolean)
            For Each link In links
                Dim view = link.Item.CreateView(inMenu)
                If view Is Nothing Then Continue For
                If link.BeginGroup AndAlso items.Count > 0 Then items.Add(New ToolStripSeparator())
                items.Add(view)
            Next
        End Sub
    End Class

    Public Class BarOptions
        Public Property AllowQuickCustomization As Boolean = True
        Public Property DrawDragBorder As Boolean = True
        Public Property MultiLine As Boolean
        Public Property UseWholeRow As Boolean
    End Class

    Public Class Bar
        Public ReadOnly Property LinksPersistInfo As New List(Of LinkPersistInfo)
        Public ReadOnly Property OptionsBar As New BarOptions
        Public Property DockStyle As BarDockStyle
        Public Property CanDockStyle As BarCanDockStyle
        Public Property BarName As String
        Public Property Text As String
        Public Property DockCol As Integer
        Public Property DockRow As Integer
    End Class

    Public Class LinkPersistInfo
        Public Sub New(item As BarItem)
            Me.Item = item
        End Sub

        Public Sub New(item As BarItem, beginGroup As Boolean)
            Me.Item = item
            Me.BeginGroup = beginGroup
        End Sub

        Public Sub New(userDefines As BarLinkUserDefines, item As BarItem, keyTip As String, beginGroup As Boolean, visible As Boolean, mostRecentlyUsed As Boolean, width As Integer, glyph As Object, paintStyle As BarItemPaintStyle)
            Me.New(item, beginGroup)
        End Sub

        Friend ReadOnly Property Item As BarItem
        Friend ReadOnly Property BeginGroup As Boolean
    End Class

    Public Class BarShortcut
        Public Sub New(key As Keys)
            Me.Key = key
        End Sub

        Friend ReadOnly Property Key As Keys
    End Class

    Public Class ItemClickEventArgs
        Inherits EventArgs

        Friend Sub New()
        End Sub
    End Class

    Public Class BarItemImageOptions
        Public Property SvgImage As Utils.Svg.SvgImage
    End Class

    ''' <summary>A command; each strip item made for it shows its Caption and Enabled, kept in step when they change.</summary>
    Public MustInherit Class BarItem
        Private _caption As String = ""
        Private _enabled As Boolean = True
        Private ReadOnly _views As New List(Of ToolStripItem)

        Public Property Id As Integer
        Public Property Name As String
        Public ReadOnly Property ImageOptions As New BarItemImageOptions

        Public Event ItemClick(sender As Object, e As ItemClickEventArgs)

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = value
                _views.ForEach(Sub(v) v.Text = value)
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                _views.ForEach(Sub(v) v.Enabled = value)
            End Set
        End Property

        Friend Sub PerformClick()
            If Enabled Then RaiseEvent ItemClick(Me, New ItemClickEventArgs())
        End Sub

        Friend Overridable Function CreateView(inMenu As Boolean) As ToolStripItem
            Dim view = If(inMenu, New ToolStripMenuItem(), CType(New ToolStripButton(), ToolStripItem))
            AddHandler view.Click, Sub() PerformClick()
            Return Register(view)
        End Function

        Friend Function Register(view As ToolStripItem) As ToolStripItem
            view.Text = Caption
            view.Enabled = Enabled
            _views.Add(view)
            Return view
        End Function
    End Class

    Public Class BarButtonItem
        Inherits BarItem

        Public Property ItemShortcut As BarShortcut
        Public Property ShowItemShortcut As DefaultBoolean
        Public Property ShortcutKeyDisplayString As String

        Friend Overrides Function CreateView(inMenu As Boolean) As ToolStripItem
            Dim view = MyBase.CreateView(inMenu)
            Dim keysText = ShortcutKeyDisplayString
            If String.IsNullOrEmpty(keysText) AndAlso ItemShortcut IsNot Nothing Then keysText = New KeysConverter().ConvertToString(ItemShortcut.Key)
            If TypeOf view Is ToolStripMenuItem Then CType(view, ToolStripMenuItem).ShortcutKeyDisplayString = keysText
            Return view
        End Function
    End Class

    ''' <summary>A submenu of its links; Popup is raised as it opens.</summary>
    Public Class BarSubItem
        Inherits BarItem

        Public ReadOnly Property LinksPersistInfo As New List(Of LinkPersistInfo)

        Public Event Popup As EventHandler

        Friend Overrides Function CreateView(inMenu As Boolean) As ToolStripItem
            Dim view = If(inMenu, New ToolStripMenuItem(), CType(New ToolStripDropDownButton(), ToolStripDropDownItem))
            BarManager.AddLinks(view.DropDownItems, LinksPersistInfo, True)
            AddHandler view.DropDownOpening, Sub() RaiseEvent Popup(Me, EventArgs.Empty)
            Return Register(view)
        End Function
    End Class

    Public Class BarStaticItem
        Inherits BarItem

        Public Property Border As XtraEditors.Controls.BorderStyles
        Public Property Size As Size

        Friend Overrides Function CreateView(inMenu As Boolean) As ToolStripItem
            Return Register(New ToolStripStatusLabel())
        End Function
    End Class

    ''' <summary>The skin palette chooser; skins are not offered, so it shows nothing.</summary>
    Public Class SkinPaletteDropDownButtonItem
        Inherits BarItem

        Friend Overrides Function CreateView(inMenu As Boolean) As ToolStripItem
            Return Nothing
        End Function
    End Class

    ''' <summary>Hosts the strips of the bars docked on its side (placed by its Dock, not its name).</summary>
    Public Class BarDockControl
        Inherits Control

        Public Property Manager As BarManager
    End Class

    ''' <summary>A context menu of its links; ShowPopup raises BeforePopup, then opens it at a screen point.</summary>
    Public Class PopupMenu
        Inherits Component
        Implements ISupportInitialize

        Private _menu As ContextMenuStrip

        Public Sub New(container As IContainer)
            container?.Add(Me)
        End Sub

        Public ReadOnly Property LinksPersistInfo As New List(Of LinkPersistInfo)
        Public Property Manager As BarManager
        Public Property Name As String

        Public Event BeforePopup As CancelEventHandler

        Public Sub ShowPopup(manager As BarManager, screenPoint As Point)
            Dim e As New CancelEventArgs()
            RaiseEvent BeforePopup(Me, e)
            If e.Cancel Then Return
            If _menu Is Nothing Then
                _menu = New ContextMenuStrip()
                BarManager.AddLinks(_menu.Items, LinksPersistInfo, True)
            End If
            _menu.Show(screenPoint)
        End Sub

        Private Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Private Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraBars.Navigation
    Public Class NavigationPageBase
        Inherits Control
    End Class

    Public Class TabNavigationPage
        Inherits NavigationPageBase

        Private _caption As String = ""
        Private _pageVisible As Boolean = True

        Public Property PageText As String

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = value
                TryCast(Parent, TabPane)?.UpdateTabs()
            End Set
        End Property

        Public Property PageVisible As Boolean
            Get
                Return _pageVisible
            End Get
            Set(value As Boolean)
                _pageVisible = value
                TryCast(Parent, TabPane)?.UpdateTabs()
            End Set
        End Property
    End Class

    Public Class NavigationPageCollection
        Inherits Collection(Of NavigationPageBase)

        Private ReadOnly _pane As TabPane

        Friend Sub New(pane As TabPane)
            _pane = pane
        End Sub

        Public Sub AddRange(pages As NavigationPageBase())
            For Each page In pages
                Add(page)
            Next
        End Sub

        ''' <summary>A page already in the pane (the designer adds it to Controls too) is not added twice.</summary>
        Protected Overrides Sub InsertItem(index As Integer, item As NavigationPageBase)
            If Contains(item) Then Return
            MyBase.InsertItem(index, item)
            If item.Parent IsNot _pane Then _pane.Controls.Add(item)
            _pane.UpdateTabs()
        End Sub
    End Class

    ''' <summary>A row of tab buttons over the selected page; pages with PageVisible False get no tab.</summary>
    Public Class TabPane
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly _tabs As New ToolStrip With {.Dock = DockStyle.Top, .GripStyle = ToolStripGripStyle.Hidden}
        Private _selected As TabNavigationPage

        Public Sub New()
            Pages = New NavigationPageCollection(Me)
            Controls.Add(_tabs)
        End Sub

        Public ReadOnly Property Pages As NavigationPageCollection
        Public Property RegularSize As Size

        Public Event SelectedPageChanged As EventHandler

        Public Property SelectedPage As TabNavigationPage
            Get
                Return _selected
            End Get
            Set(value As TabNavigationPage)
                If value Is _selected Then Return
                _selected = value
                UpdateTabs()
                RaiseEvent SelectedPageChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            If Not TypeOf e.Control Is NavigationPageBase Then Return
            e.Control.Dock = DockStyle.Fill
            _tabs.SendToBack()
            Pages.Add(CType(e.Control, NavigationPageBase))
        End Sub

        Friend Sub UpdateTabs()
            Dim shown = Pages.OfType(Of TabNavigationPage)().Where(Function(p) p.PageVisible).ToList()
            If _selected Is Nothing OrElse Not _selected.PageVisible Then _selected = shown.FirstOrDefault()
            _tabs.Items.Clear()
            For Each page In Pages
                page.Visible = page Is _selected
            Next
            For Each page In shown
                Dim tab As New ToolStripButton(page.Caption) With {.Checked = page Is _selected}
                AddHandler tab.Click, Sub() SelectedPage = page
                _tabs.Items.Add(tab)
            Next
        End Sub

        Private Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Private Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
