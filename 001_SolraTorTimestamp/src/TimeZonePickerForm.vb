' Shows the system time zones plus a UTC entry in a DevExpress tree dialog, lets the user pick
' one, and hands back its display name and id through the getter methods. The caller sets the
' current id before the form loads, and Load builds one root node per zone and focuses the one
' that matches. Each root starts with an empty child so it shows an expand button, and
' BeforeExpand swaps that child for zone details and adjustment-rule nodes, which load their
' transition details the same way. OK maps whichever node has focus back to its root and copies
' that root's name and tag into the result fields.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes

Partial Friend NotInheritable Class TimeZonePickerForm
    Inherits XtraForm

    ''' <summary>
    ''' Read after the dialog closes with OK; it holds the NameColumn text of the chosen root node.
    ''' </summary>
    Public Function GetSelectedDisplayName() As String
        Return Me.mAppChoiceTimeZoneLabel
    End Function

    Public Sub SetSelectedDisplayName(ByVal strValue As String)
        Me.mAppChoiceTimeZoneLabel = strValue
    End Sub

    ''' <summary>
    ''' After OK this is the Tag of the chosen root node: a system time zone id, or the UTC marker
    ''' id used in FillGrid.
    ''' </summary>
    Public Function GetSelectedId() As String
        Return Me.mAppChoiceTimeZoneValue
    End Function

    ''' <summary>
    ''' Must be called before the form loads, because FillGrid compares each zone id with this value
    ''' to choose the node to focus.
    ''' </summary>
    Public Sub SetSelectedId(ByVal strValue As String)
        Me.mAppChoiceTimeZoneValue = strValue
    End Sub

    Protected Overrides ReadOnly Property ShowMode() As FormShowMode
        Get
            Return FormShowMode.AfterInitialization
        End Get
    End Property

    ''' <summary>
    ''' Sizes the form to the primary screen divided by 2.2 in each direction. For example,
    ''' 1920x1080 gives 1920/2.2 = 872.7 and 1080/2.2 = 490.9, which CInt turns into 873x491.
    ''' </summary>
    Private Sub OnFormHandleCreated(ByVal objSender As Object, ByVal evtArguments As EventArgs) Handles MyBase.HandleCreated
        Dim rectScreenBounds As New Rectangle()
        rectScreenBounds = Screen.PrimaryScreen.Bounds
        MyBase.Size = New System.Drawing.Size(CInt(rectScreenBounds.Width / 2.2), CInt(rectScreenBounds.Height / 2.2))
        MyBase.CenterToParent()
    End Sub

    ''' <summary>
    ''' Load runs after HandleCreated, so this CenterToScreen sets the final position. SetupGrid
    ''' comes before FillGrid so the columns are configured before rows exist. FillGrid is what sets
    ''' nlToSelect.
    ''' </summary>
    Private Sub OnFormLoad(ByVal objSender As Object, ByVal evtArguments As EventArgs) Handles MyBase.Load
        MyBase.CenterToScreen()
        Me.DockManager.AllowCustomization = False
        Me.DockManager.AllowQuickCustomization = False
        Me.LayoutControl.AllowCustomization = False
        Me.SetupGrid()
        Me.FillGrid()
        If Me.nlToSelect IsNot Nothing Then
            Me.TimeZoneTree.SetFocusedNode(Me.nlToSelect)
            Me.nlToSelect.Expanded = True
        End If
    End Sub

    Private Sub OnUpdateClick(ByVal objSender As Object, ByVal evtArguments As EventArgs) Handles OkButton.Click
        Me.ApplySelection()
    End Sub

    Private Sub OnCancelClick(ByVal objSender As Object, ByVal evtArguments As EventArgs) Handles CancelDialogButton.Click
        MyBase.DialogResult = DialogResult.Cancel
        MyBase.Close()
    End Sub

    ''' <summary>
    ''' Runs every time a node opens, so clearing first drops the placeholder child and any rows
    ''' from an earlier expansion. A zone node at level 0 gets its details and rule nodes. A rule
    ''' node at level 1 gets its transition rows. Deeper nodes have no children, so they are left as
    ''' they are.
    ''' </summary>
    Private Sub OnBeforeExpand(ByVal objSender As Object, ByVal evtArguments As BeforeExpandEventArgs) Handles TimeZoneTree.BeforeExpand
        Dim objDefinedNode As TreeListNode = evtArguments.Node

        Select Case objDefinedNode.Level
            Case 0
                objDefinedNode.Nodes.Clear()
                Me.AppendTimeZoneChilds(objDefinedNode)
            Case 1
                objDefinedNode.Nodes.Clear()
                Me.AppendTimeZoneRules(objDefinedNode)
        End Select

    End Sub

    ''' <summary>
    ''' EndUpdate is in Finally so that drawing of the tree resumes even if one of the settings
    ''' throws.
    ''' </summary>
    Private Sub SetupGrid()
        Try
            Me.TimeZoneTree.BeginUpdate()
            Me.NameColumn.MinWidth = 375
            Me.NameColumn.Width = 375
            Me.NameColumn.OptionsColumn.AllowSize = True
            Me.NameColumn.OptionsColumn.FixedWidth = True
            Me.TimeZoneTree.OptionsBehavior.ReadOnly = True
            Me.TimeZoneTree.OptionsView.ShowFilterPanelMode = ShowFilterPanelMode.Never
            Me.ValueColumn.OptionsFilter.AllowFilter = False
            Me.TimeZoneTree.OptionsView.FocusRectStyle = DrawFocusRectStyle.None
            Me.TimeZoneTree.OptionsSelection.EnableAppearanceFocusedCell = False
            Me.TimeZoneTree.OptionsView.ShowHorzLines = False
            Me.TimeZoneTree.OptionsView.ShowIndentAsRowStyle = True
            Me.TimeZoneTree.OptionsView.ShowIndicator = False
            Me.TimeZoneTree.OptionsView.ShowVertLines = False
        Finally
            Me.TimeZoneTree.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' nlGroupNode stays Nothing, so every zone and the UTC entry are added as root nodes, in the
    ''' order GetSystemTimeZones returns them, with UTC last.
    ''' </summary>
    Private Sub FillGrid()
        Dim nlGroupNode As TreeListNode = Nothing
        Dim nlNewNode As TreeListNode = Nothing
        Me.TimeZoneTree.Nodes.Clear()
        Dim objTimeZoneInfo As TimeZoneInfo = Nothing
        For Each objTimeZoneInfo In TimeZoneInfo.GetSystemTimeZones()
            nlNewNode = Me.TimeZoneTree.AppendNode(Nothing, nlGroupNode)
            nlNewNode.SetValue(Me.NameColumn, objTimeZoneInfo.DisplayName)
            nlNewNode.Tag = objTimeZoneInfo.Id
            nlNewNode.StateImageIndex = 0

            If objTimeZoneInfo.Id = Me.mAppChoiceTimeZoneValue Then
                Me.nlToSelect = nlNewNode
            End If

            ' An empty child row lets the root show an expand button before its real children are
            ' built in OnBeforeExpand.
            Me.TimeZoneTree.AppendNode(Nothing, nlNewNode)
        Next
        Me.nlUtcNode = Me.TimeZoneTree.AppendNode(Nothing, nlGroupNode)
        Me.nlUtcNode.SetValue(Me.NameColumn, TimeZoneStrings.UtcZoneName())
        ' The UTC entry is tagged with a marker id instead of a system zone id.
        ' AppendTimeZoneChilds, OnUtcClick and the selection check below all compare against this
        ' same decoded value.
        Me.nlUtcNode.Tag = StringDecoder.GetString(705279213)
        Me.nlUtcNode.StateImageIndex = 4

        If Me.mAppChoiceTimeZoneValue = StringDecoder.GetString(705279213) Then
            Me.nlToSelect = Me.nlUtcNode
        End If

        Me.TimeZoneTree.AppendNode(Nothing, Me.nlUtcNode)
    End Sub

    ''' <summary>
    ''' The focused row may be a detail or transition row, so GetCurrentNode first walks up to the
    ''' root zone row. The result fields then come from that root's name cell and Tag.
    ''' </summary>
    Private Sub ApplySelection()
        Dim nlRes As TreeListNode = Me.GetCurrentNode(Me.TimeZoneTree.FocusedNode)
        Me.mAppChoiceTimeZoneLabel = CStr(nlRes.GetValue(Me.NameColumn))
        Me.mAppChoiceTimeZoneValue = nlRes.Tag.ToString()
        MyBase.DialogResult = DialogResult.OK
        MyBase.Close()

    End Sub

    ''' <summary>
    ''' The UTC marker gets three fixed rows: zero offset, a display name and no daylight saving. It
    ''' returns before any system lookup. Other ids are looked up again by id to build the offset,
    ''' name and DST rows, followed by one row per adjustment rule.
    ''' </summary>
    Private Sub AppendTimeZoneChilds(ByVal objDefinedNode As TreeListNode)
        Dim strTimeZoneId As String = CStr(objDefinedNode.Tag)
        Dim nlNewNode As TreeListNode = Nothing

        If String.Equals(strTimeZoneId, StringDecoder.GetString(705279213)) Then
            Dim nlZeroOffsetNode As TreeListNode = Me.TimeZoneTree.AppendNode(Nothing, objDefinedNode)
            nlZeroOffsetNode.SetValue(Me.NameColumn, TimeZoneStrings.UtcOffsetLabel())
            nlZeroOffsetNode.SetValue(Me.ValueColumn, TimeSpan.Zero)
            nlZeroOffsetNode.StateImageIndex = 1

            Dim nlUtcDisplayNode As TreeListNode = Me.TimeZoneTree.AppendNode(Nothing, objDefinedNode)
            nlUtcDisplayNode.SetValue(Me.NameColumn, TimeZoneStrings.DisplayNameLabel())
            nlUtcDisplayNode.SetValue(Me.ValueColumn, TimeZoneStrings.UtcDisplayName())

            Dim nlSupportsDstNode As TreeListNode = Me.TimeZoneTree.AppendNode(Nothing, objDefinedNode)
            nlSupportsDstNode.SetValue(Me.NameColumn, TimeZoneStrings.SupportsDaylightSavingLabel())
            nlSupportsDstNode.SetValue(Me.ValueColumn, CStr(False))
            nlSupportsDstNode.StateImageIndex = 3

            Return
        End If

        Dim objTimeZoneInfo As TimeZoneInfo = TimeZoneInfo.FindSystemTimeZoneById(strTimeZoneId)
        Dim objAdjustmentRules As TimeZoneInfo.AdjustmentRule() = objTimeZoneInfo.GetAdjustmentRules()

        Dim nlOffsetNode As TreeListNode = Me.TimeZoneTree.AppendNode(Nothing, objDefinedNode)
        nlOffsetNode.SetValue(Me.NameColumn, TimeZoneStrings.UtcOffsetLabel())
        nlOffsetNode.SetValue(Me.ValueColumn, objTimeZoneInfo.BaseUtcOffset)
        nlOffsetNode.StateImageIndex = 1

        Dim nlDisplayNode As TreeListNode = Me.TimeZoneTree.AppendNode(Nothing, objDefinedNode)
        nlDisplayNode.SetValue(Me.NameColumn, TimeZoneStrings.DisplayNameLabel())
        nlDisplayNode.SetValue(Me.ValueColumn, objTimeZoneInfo.DisplayName)

        Dim nlStandardNameNode As TreeListNode = Me.TimeZoneTree.AppendNode(Nothing, objDefinedNode)
        nlStandardNameNode.SetValue(Me.NameColumn, TimeZoneStrings.StandardNameLabel())
        nlStandardNameNode.SetValue(Me.ValueColumn, objTimeZoneInfo.StandardName)

        Dim nlDaylightNode As TreeListNode = Me.TimeZoneTree.AppendNode(Nothing, objDefinedNode)
        nlDaylightNode.SetValue(Me.NameColumn, TimeZoneStrings.DaylightNameLabel())
        nlDaylightNode.SetValue(Me.ValueColumn, objTimeZoneInfo.DaylightName)

        Dim nlDstNode As TreeListNode = Me.TimeZoneTree.AppendNode(Nothing, objDefinedNode)
        nlDstNode.SetValue(Me.NameColumn, TimeZoneStrings.SupportsDaylightSavingLabel())
        nlDstNode.SetValue(Me.ValueColumn, objTimeZoneInfo.SupportsDaylightSavingTime)
        nlDstNode.StateImageIndex = 3

        ' Both dates use the same decoded format string. If the two formatted strings are equal,
        ' the row shows one date; otherwise it shows a range built with DateRangeFormat. The Tag
        ' always keeps the formatted start date, which is how AppendTimeZoneRules finds the rule
        ' again.
        For Each objNodeAdjustmentRule As TimeZoneInfo.AdjustmentRule In objAdjustmentRules
            Dim dtFirstDate As DateTime = objNodeAdjustmentRule.DateStart
            Dim dtDateStart As String = dtFirstDate.ToString(StringDecoder.GetString(705278013))
            Dim dtSecondDate As DateTime = objNodeAdjustmentRule.DateEnd
            Dim dtDateEnd As String = dtSecondDate.ToString(StringDecoder.GetString(705278013))

            If dtDateStart = dtDateEnd Then
                nlNewNode = Me.TimeZoneTree.AppendNode(Nothing, objDefinedNode)
                nlNewNode.SetValue(Me.NameColumn, dtDateEnd)
                nlNewNode.Tag = dtDateStart
                nlNewNode.StateImageIndex = 2
                ' A placeholder child, as with the zone rows, so the rule row can be expanded.
                Me.TimeZoneTree.AppendNode(Nothing, nlNewNode)
            Else
                nlNewNode = Me.TimeZoneTree.AppendNode(Nothing, objDefinedNode)
                nlNewNode.SetValue(Me.NameColumn, String.Format(TimeZoneStrings.DateRangeFormat(), dtFirstDate.ToString(StringDecoder.GetString(705278013)), dtSecondDate.ToString(StringDecoder.GetString(705278013))))
                nlNewNode.Tag = dtDateStart
                nlNewNode.StateImageIndex = 2
                Me.TimeZoneTree.AppendNode(Nothing, nlNewNode)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The zone id comes from the parent root's Tag and the rule key from this row's Tag. If no
    ''' rule's formatted start date matches, nothing is added.
    ''' </summary>
    Private Sub AppendTimeZoneRules(ByVal objDefinedNode As TreeListNode)
        Dim strTimeZoneId As String = CStr(objDefinedNode.ParentNode.Tag)
        Dim strDate As String = CStr(objDefinedNode.Tag)
        Dim objAdjustmentRule As TimeZoneInfo.AdjustmentRule = Me.FindAdjustmentRuleFromTimeZoneIdAndStartDate(strTimeZoneId, strDate)

        If objAdjustmentRule Is Nothing Then
            Return
        End If

        Dim objDaylightTransitionStart As TimeZoneInfo.TransitionTime = objAdjustmentRule.DaylightTransitionStart
        Dim objDaylightTransitionEnd As TimeZoneInfo.TransitionTime = objAdjustmentRule.DaylightTransitionEnd

        Dim nlDeltaNode As TreeListNode = Me.TimeZoneTree.AppendNode(Nothing, objDefinedNode)
        nlDeltaNode.SetValue(Me.NameColumn, TimeZoneStrings.DaylightDeltaLabel())
        nlDeltaNode.SetValue(Me.ValueColumn, objAdjustmentRule.DaylightDelta)

        ' A floating rule is shown by time, weekday, week number and month; in TimeZoneInfo, week
        ' 5 means the last such weekday of the month. A fixed rule is shown by time, day of month
        ' and month.
        If Not objDaylightTransitionStart.IsFixedDateRule Then
            Dim nlStartFromNode As TreeListNode = Me.TimeZoneTree.AppendNode(Nothing, objDefinedNode)
            nlStartFromNode.SetValue(Me.NameColumn, TimeZoneStrings.TransitionStartLabel())
            nlStartFromNode.SetValue(Me.ValueColumn, String.Format(TimeZoneStrings.FloatingTransitionFormat(), objDaylightTransitionStart.TimeOfDay, objDaylightTransitionStart.DayOfWeek, objDaylightTransitionStart.Week, MonthName(objDaylightTransitionStart.Month)))

            Dim nlEndToNode As TreeListNode = Me.TimeZoneTree.AppendNode(Nothing, objDefinedNode)
            nlEndToNode.SetValue(Me.NameColumn, TimeZoneStrings.TransitionEndLabel())
            nlEndToNode.SetValue(Me.ValueColumn, String.Format(TimeZoneStrings.FloatingTransitionFormat(), objDaylightTransitionEnd.TimeOfDay, objDaylightTransitionEnd.DayOfWeek, objDaylightTransitionEnd.Week, MonthName(objDaylightTransitionEnd.Month)))
        Else
            Dim nlStartFromNode As TreeListNode = Me.TimeZoneTree.AppendNode(Nothing, objDefinedNode)
            nlStartFromNode.SetValue(Me.NameColumn, TimeZoneStrings.TransitionStartLabel())
            nlStartFromNode.SetValue(Me.ValueColumn, String.Format(TimeZoneStrings.FixedTransitionFormat(), objDaylightTransitionStart.TimeOfDay, objDaylightTransitionStart.Day, MonthName(objDaylightTransitionStart.Month)))

            Dim nlEndToNode As TreeListNode = Me.TimeZoneTree.AppendNode(Nothing, objDefinedNode)
            nlEndToNode.SetValue(Me.NameColumn, TimeZoneStrings.TransitionEndLabel())
            nlEndToNode.SetValue(Me.ValueColumn, String.Format(TimeZoneStrings.FixedTransitionFormat(), objDaylightTransitionEnd.TimeOfDay, objDaylightTransitionEnd.Day, MonthName(objDaylightTransitionEnd.Month)))
        End If
    End Sub

    ''' <summary>
    ''' Compares strings formatted with the same pattern used when the rule rows were built, and
    ''' returns the first rule that matches, or Nothing.
    ''' </summary>
    Private Function FindAdjustmentRuleFromTimeZoneIdAndStartDate(ByVal strTimeZoneId As String, ByVal strDate As String) As TimeZoneInfo.AdjustmentRule
        Dim objRule As TimeZoneInfo.AdjustmentRule = Nothing
        Dim objTimeZoneInfo As TimeZoneInfo = TimeZoneInfo.FindSystemTimeZoneById(strTimeZoneId)
        Dim objAdjustmentRules As TimeZoneInfo.AdjustmentRule() = objTimeZoneInfo.GetAdjustmentRules()

        For Each objAdjustmentRule As TimeZoneInfo.AdjustmentRule In objAdjustmentRules
            Dim strTemp As String = objAdjustmentRule.DateStart.ToString(StringDecoder.GetString(705278013))

            If strTemp = strDate Then
                objRule = objAdjustmentRule
                Exit For
            End If
        Next

        Return objRule
    End Function

    ''' <summary>
    ''' Maps a row at depth 0, 1 or 2 to its root zone row. For example, a transition row at level 2
    ''' goes to its rule row at level 1, then to the zone row at level 0. Any deeper level gives
    ''' Nothing.
    ''' </summary>
    Private Function GetCurrentNode(ByVal nlSelectedNode As TreeListNode) As TreeListNode
        Dim nlRes As TreeListNode

        Select Case nlSelectedNode.Level
            Case 0
                nlRes = nlSelectedNode
            Case 1
                nlRes = nlSelectedNode.ParentNode
            Case 2
                nlRes = nlSelectedNode.ParentNode.ParentNode
            Case Else
                nlRes = Nothing
        End Select

        Return nlRes
    End Function

    ''' <summary>
    ''' Stores the local zone id right away and focuses its row. On OK, ApplySelection sets the id
    ''' again from whichever row then has focus.
    ''' </summary>
    Private Sub OnLocalClick(ByVal sender As Object, ByVal e As EventArgs) Handles LocalButton.Click
        Dim objTimeZoneInfo As TimeZoneInfo = TimeZoneInfo.Local
        Me.mAppChoiceTimeZoneValue = objTimeZoneInfo.Id

        Me.SelectTimeZonePerId(Me.mAppChoiceTimeZoneValue)
    End Sub

    Private Sub OnUtcClick(ByVal sender As Object, ByVal e As EventArgs) Handles UtcButton.Click
        Me.SelectTimeZonePerId(StringDecoder.GetString(705279213))
    End Sub

    ''' <summary>
    ''' Looks only at root rows, which are the rows tagged with zone ids. A match is focused and
    ''' expanded; with no match, focus stays where it was. Select then gives the tree keyboard
    ''' focus.
    ''' </summary>
    Private Sub SelectTimeZonePerId(ByVal strTimeZoneId As String)
        Dim nlFoundNode As TreeListNode = Nothing

        For Each nlFoundNode In Me.TimeZoneTree.Nodes
            If CStr(nlFoundNode.Tag) = strTimeZoneId Then
                Me.nlToSelect = nlFoundNode
                Me.TimeZoneTree.SetFocusedNode(Me.nlToSelect)
                Me.nlToSelect.Expanded = True
            End If
        Next

        Me.TimeZoneTree.Select()
    End Sub

    Private ReadOnly nlRootNode As TreeListNode

    ''' <summary>
    ''' The row to focus and expand, set by FillGrid from the caller's id or by the Local and UTC
    ''' buttons.
    ''' </summary>
    Private nlToSelect As TreeListNode

    Private nlUtcNode As TreeListNode

    ''' <summary>
    ''' This label and the id below hold the caller's input before the dialog is shown and the
    ''' user's choice after OK.
    ''' </summary>
    Private mAppChoiceTimeZoneLabel As String = String.Empty

    Private mAppChoiceTimeZoneValue As String = String.Empty

End Class
