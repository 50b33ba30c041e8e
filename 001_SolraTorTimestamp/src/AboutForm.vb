' Implements an About dialog that, on load, centers itself, sets a localized title, locks layout
' and bar customization, fills a memo with localized lines and the current time, then configures
' and fills a read-only info tree. The load handler calls `_setupTree` before `_loadTree`, so
' styling and state images are in place before nodes are added. Clicking the logo copies debug
' details to the clipboard, and the OK button closes the dialog with an OK result.
Imports RENLAVO
Imports RENLAVO.Utilities
Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes

Partial Friend NotInheritable Class AboutForm
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' Asks the XtraForm base to show the form only once initialization is done.
    ''' </summary>
    Protected Overrides ReadOnly Property ShowMode As DevExpress.XtraEditors.FormShowMode
        Get
            Return DevExpress.XtraEditors.FormShowMode.AfterInitialization
        End Get
    End Property

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub      '   New

    Private Sub LogoPictureBox_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LogoPictureBox.Click
        Try
            ' Only Shift held alone makes the comparison True; Shift with Ctrl or Alt passes
            ' False. Any failure, such as a busy clipboard, is swallowed so the click never
            ' raises.
            Dim info As String = EnvironmentHelper.GetDebugAppInfo(DateTime.Now, Control.ModifierKeys = Keys.Shift)
            Clipboard.SetText(info)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OkButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OkButton.Click
        ' Setting DialogResult before Close lets a ShowDialog caller read OK.
        DialogResult = DialogResult.OK
        Close()

    End Sub   '   OkButton_Click
    Private Sub AboutForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        CenterToParent()
        Text = String.Format(LocalizedMessages.GetAboutTitleFormat(), Me.ProductName)
        LayoutControl.AllowCustomization = False
        BarManager.AllowCustomization = False
        BarManager.AllowQuickCustomization = False

        Dim memoText As New System.Text.StringBuilder()
        memoText.AppendLine(LocalizedMessages.GetMessage38())
        memoText.AppendLine(LocalizedMessages.GetMessage20())
        ' The current local time, in a fixed year-month-day hour-minute-second pattern, is the
        ' format argument. It is appended last without a trailing line break.
        memoText.AppendFormat(LocalizedMessages.GetMessage05(), DateTime.Now.ToString("yyyy年MM月dd日 HH时mm分ss秒"))
        Me.InfoMemo.Text = memoText.ToString()

        _setupTree()
        _loadTree()
    End Sub

    Private Sub AboutForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Once the form is visible, the cursor is set back to the default.
        Cursor = Cursors.Default
    End Sub

    Private Sub _setupTree()
        Try
            ' EndUpdate sits in Finally, so repainting resumes even if a setting throws.
            Me.InfoTreeList.BeginUpdate()
            ' Equal MinWidth and Width with FixedWidth keep the name column at 160 pixels.
            Me.NameColumn.MinWidth = 160
            Me.NameColumn.Width = 160
            Me.NameColumn.OptionsColumn.AllowSize = True
            Me.NameColumn.OptionsColumn.FixedWidth = True

            Me.InfoTreeList.OptionsBehavior.Editable = False
            Me.InfoTreeList.OptionsBehavior.ReadOnly = True
            Me.InfoTreeList.ColumnPanelRowHeight = 22
            Me.InfoTreeList.OptionsView.ShowFilterPanelMode = ShowFilterPanelMode.Never
            Me.ValueColumn.OptionsFilter.AllowFilter = False
            Me.InfoTreeList.OptionsView.FocusRectStyle = DrawFocusRectStyle.None
            Me.InfoTreeList.OptionsSelection.EnableAppearanceFocusedCell = False

            Me.InfoTreeList.OptionsView.ShowHorzLines = False
            Me.InfoTreeList.OptionsView.ShowIndentAsRowStyle = True
            Me.InfoTreeList.OptionsView.ShowIndicator = False
            Me.InfoTreeList.OptionsView.ShowVertLines = False
            Me.InfoTreeList.RowHeight = 21

            ' Nodes pick icons from this list: index 0 for the root and 1 for the OS node.
            Me.InfoTreeList.StateImageList = Me.m_svg

        Finally
            Me.InfoTreeList.EndUpdate()
        End Try
    End Sub

    Private Sub _loadTree()
        ' Clearing first keeps a repeated load from duplicating nodes.
        Me.InfoTreeList.Nodes.Clear()
        Dim nodeBasic As TreeListNode = Nothing
        Dim nodeTemp As TreeListNode = Nothing

        ' A Nothing parent makes a root. The tree becomes one root with three children, and the OS
        ' child holds one more node.
        nodeBasic = Me.InfoTreeList.AppendNode(Nothing, Nothing)
        nodeBasic.SetValue(Me.NameColumn, LocalizedMessages.GetMessage37())
        nodeBasic.SetValue(Me.ValueColumn, String.Empty)
        nodeBasic.StateImageIndex = 0

        nodeTemp = Me.InfoTreeList.AppendNode(Nothing, nodeBasic)
        nodeTemp.SetValue(Me.NameColumn, LocalizedMessages.GetMessage45())
        nodeTemp.SetValue(Me.ValueColumn, AppInfo.GetProjectUrl())

        nodeTemp = Me.InfoTreeList.AppendNode(Nothing, nodeBasic)
        nodeTemp.SetValue(Me.NameColumn, LocalizedMessages.GetVersionLabel())
        nodeTemp.SetValue(Me.ValueColumn, Application.ProductVersion)

        nodeTemp = Me.InfoTreeList.AppendNode(Nothing, nodeBasic)
        nodeTemp.SetValue(Me.NameColumn, LocalizedMessages.GetOsLabel())
        ' Shows the trimmed OS name followed directly by the architecture text in parentheses,
        ' with no space between them.
        nodeTemp.SetValue(Me.ValueColumn, String.Format("{0}({1})", My.Computer.Info.OSFullName.Trim(), EnvironmentHelper.GetArchitectureInfo()))
        nodeTemp.StateImageIndex = 1

        Dim nodeOs As TreeListNode = Me.InfoTreeList.AppendNode(Nothing, nodeTemp)
        nodeOs.SetValue(Me.NameColumn, LocalizedMessages.GetOsVersionLabel())
        nodeOs.SetValue(Me.ValueColumn, My.Computer.Info.OSVersion.ToString())

        ' Expanding everything shows the nested OS version without any clicks.
        Me.InfoTreeList.ExpandAll()
    End Sub
End Class
