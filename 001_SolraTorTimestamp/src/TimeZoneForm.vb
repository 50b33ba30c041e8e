' Shows the details of the time zone whose id the app settings hold, in a read-only tree with name
' and value columns. On load the form turns off bar and layout customization and sets the tree's
' look inside one update batch. It then builds the nodes from that id. The UTC id gets a short
' fixed set of rows. Any other id gets the system zone's offset, names and daylight-saving flag,
' with each adjustment rule listed by year under the daylight-saving row. The close button takes
' focus at the end of loading and closes the form when clicked.
Imports System.ComponentModel
Imports RENLAVO.Utilities.Patterns
Imports DevExpress.XtraEditors

Partial Friend Class TimeZoneForm

    Public Sub New()

        ' Sizing runs once the window handle exists, so the 820 by 540 size and the centering are
        ' applied after InitializeComponent has set the designer's layout.
        AddHandler HandleCreated, Sub()
                                      Size = New Size(820, 540)
                                      CenterToScreen()
                                  End Sub

        AddHandler Load, Sub()
                             InitFormProperties()
                             ' A null or empty id leaves the tree empty. The picker's built-in UTC
                             ' id builds a placeholder with a zero offset. Any other id must be a system
                             ' time zone id. Otherwise FindSystemTimeZoneById throws, and nothing
                             ' here catches it.
                             ConstruirInfo(SingletonBase(Of AppSettings).Instance.GetTimeZoneId())
                             ' Focus moves to the close button so the tree does not open with a
                             ' focused row.
                             CloseButton.Select()
                         End Sub

        InitializeComponent()
    End Sub

    Protected Overrides ReadOnly Property ShowMode As FormShowMode
        Get
            Return FormShowMode.AfterInitialization
        End Get
    End Property

    Private Sub InitFormProperties()
        BarManager1.AllowCustomization = False
        BarManager1.AllowQuickCustomization = False
        LayoutControl1.AllowCustomization = False
        InitTreeList()
    End Sub

    Private Sub InitTreeList()

        ' EndUpdate sits in Finally so the tree is never left in update mode if any option setter
        ' throws.
        Try
            TimeZoneTree.BeginUpdate()
            TimeZoneTree.OptionsBehavior.ReadOnly = True
            TimeZoneTree.OptionsView.ShowFilterPanelMode = DevExpress.XtraTreeList.ShowFilterPanelMode.Never

            ValueColumn.OptionsFilter.AllowFilter = False
            TimeZoneTree.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
            TimeZoneTree.OptionsSelection.EnableAppearanceFocusedCell = False
            TimeZoneTree.OptionsView.ShowHorzLines = False
            TimeZoneTree.OptionsView.ShowIndentAsRowStyle = True
            TimeZoneTree.OptionsView.ShowIndicator = False
            TimeZoneTree.OptionsView.ShowVertLines = False
        Finally
            TimeZoneTree.EndUpdate()
        End Try
    End Sub

    Private Sub ConstruirInfo(timeZoneId As String)
        If Not String.IsNullOrEmpty(timeZoneId) Then

            ' Clearing happens only for a non-empty id, so each rebuild replaces the earlier nodes
            ' instead of adding to them.
            TimeZoneTree.Nodes.Clear()

            Dim nodoPrinicpal As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
            Dim nodoHijo1 As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

            ' The id is compared with the string StringDecoder returns for this key. Only an
            ' exact, case-sensitive match takes the UTC branch, which has no name rows and no
            ' adjustment rules.
            If String.Equals(timeZoneId, StringDecoder.GetString(705279213)) Then

                ' Passing Nothing as the parent makes this a root node, and the rows below name it
                ' as their parent.
                nodoPrinicpal = TimeZoneTree.AppendNode(Nothing, nodoPrinicpal)
                nodoPrinicpal.SetValue(NameColumn, TimeZoneStrings.UtcDisplayName())
                nodoPrinicpal.StateImageIndex = 4

                nodoHijo1 = TimeZoneTree.AppendNode(Nothing, nodoPrinicpal)
                nodoHijo1.SetValue(NameColumn, TimeZoneStrings.UtcOffsetLabel())
                nodoHijo1.SetValue(ValueColumn, TimeSpan.Zero)
                nodoHijo1.StateImageIndex = 1

                nodoHijo1 = TimeZoneTree.AppendNode(Nothing, nodoPrinicpal)
                nodoHijo1.SetValue(NameColumn, TimeZoneStrings.DisplayNameLabel())
                nodoHijo1.SetValue(ValueColumn, TimeZoneStrings.UtcDisplayName())

                nodoHijo1 = TimeZoneTree.AppendNode(Nothing, nodoPrinicpal)
                nodoHijo1.SetValue(NameColumn, TimeZoneStrings.SupportsDaylightSavingLabel())
                ' The flag is stored here as text, whereas the system branch stores the Boolean
                ' itself.
                nodoHijo1.SetValue(ValueColumn, CStr(False))
                nodoHijo1.StateImageIndex = 3

                TimeZoneTree.ExpandAll()
            Else

                Dim tz = TimeZoneInfo.FindSystemTimeZoneById(timeZoneId)
                ' Rules are read before any node is added. A zone with no adjustment rules returns
                ' an empty array, and the loop below then adds nothing.
                Dim adjustmentRules = tz.GetAdjustmentRules()

                nodoPrinicpal = TimeZoneTree.AppendNode(Nothing, nodoPrinicpal)
                nodoPrinicpal.SetValue(NameColumn, tz.DisplayName)
                nodoPrinicpal.StateImageIndex = 0

                nodoHijo1 = TimeZoneTree.AppendNode(Nothing, nodoPrinicpal)
                nodoHijo1.SetValue(NameColumn, TimeZoneStrings.UtcOffsetLabel())
                nodoHijo1.SetValue(ValueColumn, tz.BaseUtcOffset)
                nodoHijo1.StateImageIndex = 1

                nodoHijo1 = TimeZoneTree.AppendNode(Nothing, nodoPrinicpal)
                nodoHijo1.SetValue(NameColumn, TimeZoneStrings.DisplayNameLabel())
                nodoHijo1.SetValue(ValueColumn, tz.DisplayName)

                nodoHijo1 = TimeZoneTree.AppendNode(Nothing, nodoPrinicpal)
                nodoHijo1.SetValue(NameColumn, TimeZoneStrings.StandardNameLabel())
                nodoHijo1.SetValue(ValueColumn, tz.StandardName)

                nodoHijo1 = TimeZoneTree.AppendNode(Nothing, nodoPrinicpal)
                nodoHijo1.SetValue(NameColumn, TimeZoneStrings.DaylightNameLabel())
                nodoHijo1.SetValue(ValueColumn, tz.DaylightName)

                nodoHijo1 = TimeZoneTree.AppendNode(Nothing, nodoPrinicpal)
                nodoHijo1.SetValue(NameColumn, TimeZoneStrings.SupportsDaylightSavingLabel())
                nodoHijo1.SetValue(ValueColumn, tz.SupportsDaylightSavingTime)
                nodoHijo1.StateImageIndex = 3

                ' Every rule node is appended under nodoHijo1, which at this point is the
                ' daylight-saving row built just above.
                For Each adjustmentRule In adjustmentRules

                    Dim nodoHijo As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

                    ' Rules are labelled by year only. A rule from 1 Jan 2007 to 31 Dec 2007 shows
                    ' "2007", while one running from 2000 to 2006 shows both years through
                    ' DateRangeFormat.
                    If adjustmentRule.DateStart.ToString("yyyy") = adjustmentRule.DateEnd.ToString("yyyy") Then

                        nodoHijo = TimeZoneTree.AppendNode(Nothing, nodoHijo1)
                        nodoHijo.SetValue(NameColumn, adjustmentRule.DateEnd.ToString("yyyy"))
                        nodoHijo.StateImageIndex = 2
                    Else

                        nodoHijo = TimeZoneTree.AppendNode(Nothing, nodoHijo1)
                        nodoHijo.SetValue(NameColumn, String.Format(TimeZoneStrings.DateRangeFormat(), adjustmentRule.DateStart.ToString("yyyy"), adjustmentRule.DateEnd.ToString("yyyy")))
                        nodoHijo.StateImageIndex = 2
                    End If

                    Dim starting As TimeZoneInfo.TransitionTime = adjustmentRule.DaylightTransitionStart
                    Dim ending As TimeZoneInfo.TransitionTime = adjustmentRule.DaylightTransitionEnd

                    ' Each rule gets three children in this order: the delta, the start
                    ' transition, then the end transition.
                    Dim nodoRegla As DevExpress.XtraTreeList.Nodes.TreeListNode = TimeZoneTree.AppendNode(Nothing, nodoHijo)
                    nodoRegla.SetValue(NameColumn, TimeZoneStrings.DaylightDeltaLabel())
                    nodoRegla.SetValue(ValueColumn, adjustmentRule.DaylightDelta)

                    ' Only the start transition decides the branch, and the end transition is then
                    ' written with the same format. A floating rule gives time, weekday, week and
                    ' month, for example 02:00, Sunday, week 2, March. Week runs 1 to 5, where 5
                    ' means the last such weekday of the month.
                    If Not starting.IsFixedDateRule Then

                        Dim nodoRuleInicio As DevExpress.XtraTreeList.Nodes.TreeListNode = TimeZoneTree.AppendNode(Nothing, nodoHijo)
                        nodoRuleInicio.SetValue(NameColumn, TimeZoneStrings.TransitionStartLabel())
                        ' MonthName with False returns the full, not abbreviated, month name for
                        ' the current culture.
                        nodoRuleInicio.SetValue(ValueColumn, String.Format(TimeZoneStrings.FloatingTransitionFormat(), starting.TimeOfDay, starting.DayOfWeek, starting.Week, MonthName(starting.Month, False)))

                        Dim nodoRuleFin As DevExpress.XtraTreeList.Nodes.TreeListNode = TimeZoneTree.AppendNode(Nothing, nodoHijo)
                        nodoRuleFin.SetValue(NameColumn, TimeZoneStrings.TransitionEndLabel())
                        nodoRuleFin.SetValue(ValueColumn, String.Format(TimeZoneStrings.FloatingTransitionFormat(), ending.TimeOfDay, ending.DayOfWeek, ending.Week, MonthName(ending.Month, False)))

                    Else

                        ' A fixed rule gives time, day of month and month, for example 02:00 on 1
                        ' April.
                        Dim nodoRuleInicio As DevExpress.XtraTreeList.Nodes.TreeListNode = TimeZoneTree.AppendNode(Nothing, nodoHijo)
                        nodoRuleInicio.SetValue(NameColumn, TimeZoneStrings.TransitionStartLabel())
                        nodoRuleInicio.SetValue(ValueColumn, String.Format(TimeZoneStrings.FixedTransitionFormat(), starting.TimeOfDay, starting.Day, MonthName(starting.Month, False)))

                        Dim nodoRuleFin As DevExpress.XtraTreeList.Nodes.TreeListNode = TimeZoneTree.AppendNode(Nothing, nodoHijo)
                        nodoRuleFin.SetValue(NameColumn, TimeZoneStrings.TransitionEndLabel())
                        nodoRuleFin.SetValue(ValueColumn, String.Format(TimeZoneStrings.FixedTransitionFormat(), ending.TimeOfDay, ending.Day, MonthName(ending.Month, False)))
                    End If
                Next

                ' Expanding every node shows all rules and their transitions without the user
                ' opening them.
                TimeZoneTree.ExpandAll()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Closing goes through the normal Close path, so the form's closing events still run.
    ''' </summary>
    Private Sub BtnCerrar_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

End Class
