Imports System.ComponentModel
Imports RENLAVO.Utilities.Patterns
Imports DevExpress.XtraEditors

Partial Friend Class TimeZoneForm

    Public Sub New()

        ' This runs once the window handle exists, so it overrides the designer's 820x510 client
        ' size. Size 820x540 is the outer size, title bar and borders included.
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
                             ' Focus goes to the close button, which is also the form's
                             ' AcceptButton and CancelButton.
                             BtnNull.Select()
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

        ' EndUpdate is in Finally so the tree repaints even if setting an option throws.
        Try
            lstCarga.BeginUpdate()
            lstCarga.OptionsBehavior.ReadOnly = True
            lstCarga.OptionsView.ShowFilterPanelMode = DevExpress.XtraTreeList.ShowFilterPanelMode.Never

            colHdColumn.OptionsFilter.AllowFilter = False
            lstCarga.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
            lstCarga.OptionsSelection.EnableAppearanceFocusedCell = False
            lstCarga.OptionsView.ShowHorzLines = False
            lstCarga.OptionsView.ShowIndentAsRowStyle = True
            lstCarga.OptionsView.ShowIndicator = False
            lstCarga.OptionsView.ShowVertLines = False
        Finally
            lstCarga.EndUpdate()
        End Try
    End Sub

    Private Sub ConstruirInfo(horaServidor As String)
        If Not String.IsNullOrEmpty(horaServidor) Then

            ' Clearing first keeps a second call from duplicating rows.
            lstCarga.Nodes.Clear()

            Dim nodoPrinicpal As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
            Dim nodoHijo1 As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

            If String.Equals(horaServidor, StringDecoder.GetString(705279213)) Then

                ' nodoPrinicpal is still Nothing here, so this node is added at the root and all
                ' other rows hang under it.
                nodoPrinicpal = lstCarga.AppendNode(Nothing, nodoPrinicpal)
                nodoPrinicpal.SetValue(colHdItem, TimeZoneStrings.UtcDisplayName())
                nodoPrinicpal.StateImageIndex = 4

                nodoHijo1 = lstCarga.AppendNode(Nothing, nodoPrinicpal)
                nodoHijo1.SetValue(colHdItem, TimeZoneStrings.UtcOffsetLabel())
                nodoHijo1.SetValue(colHdColumn, TimeSpan.Zero)
                nodoHijo1.StateImageIndex = 1

                nodoHijo1 = lstCarga.AppendNode(Nothing, nodoPrinicpal)
                nodoHijo1.SetValue(colHdItem, TimeZoneStrings.DisplayNameLabel())
                nodoHijo1.SetValue(colHdColumn, TimeZoneStrings.UtcDisplayName())

                nodoHijo1 = lstCarga.AppendNode(Nothing, nodoPrinicpal)
                nodoHijo1.SetValue(colHdItem, TimeZoneStrings.SupportsDaylightSavingLabel())
                nodoHijo1.SetValue(colHdColumn, CStr(False))
                nodoHijo1.StateImageIndex = 3

                lstCarga.ExpandAll()
            Else

                Dim tz = TimeZoneInfo.FindSystemTimeZoneById(horaServidor)
                Dim adjustmentRules = tz.GetAdjustmentRules()

                nodoPrinicpal = lstCarga.AppendNode(Nothing, nodoPrinicpal)
                nodoPrinicpal.SetValue(colHdItem, tz.DisplayName)
                nodoPrinicpal.StateImageIndex = 0

                nodoHijo1 = lstCarga.AppendNode(Nothing, nodoPrinicpal)
                nodoHijo1.SetValue(colHdItem, TimeZoneStrings.UtcOffsetLabel())
                ' BaseUtcOffset excludes daylight saving, so a zone at -06:00 shows -06:00 all
                ' year.
                nodoHijo1.SetValue(colHdColumn, tz.BaseUtcOffset)
                nodoHijo1.StateImageIndex = 1

                nodoHijo1 = lstCarga.AppendNode(Nothing, nodoPrinicpal)
                nodoHijo1.SetValue(colHdItem, TimeZoneStrings.DisplayNameLabel())
                nodoHijo1.SetValue(colHdColumn, tz.DisplayName)

                nodoHijo1 = lstCarga.AppendNode(Nothing, nodoPrinicpal)
                nodoHijo1.SetValue(colHdItem, TimeZoneStrings.StandardNameLabel())
                nodoHijo1.SetValue(colHdColumn, tz.StandardName)

                nodoHijo1 = lstCarga.AppendNode(Nothing, nodoPrinicpal)
                nodoHijo1.SetValue(colHdItem, TimeZoneStrings.DaylightNameLabel())
                nodoHijo1.SetValue(colHdColumn, tz.DaylightName)

                nodoHijo1 = lstCarga.AppendNode(Nothing, nodoPrinicpal)
                nodoHijo1.SetValue(colHdItem, TimeZoneStrings.SupportsDaylightSavingLabel())
                ' Every adjustment rule below is appended under this row, because nodoHijo1 still
                ' holds it when the loop runs. A zone without rules leaves it as a leaf.
                nodoHijo1.SetValue(colHdColumn, tz.SupportsDaylightSavingTime)
                nodoHijo1.StateImageIndex = 3

                For Each adjustmentRule In adjustmentRules

                    Dim nodoHijo As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

                    ' The years are compared as formatted text. A rule running 2010-01-01 to
                    ' 2010-12-31 shows "2010"; one running 2007 to 9999 goes through the range
                    ' format with both years.
                    If adjustmentRule.DateStart.ToString("yyyy") = adjustmentRule.DateEnd.ToString("yyyy") Then

                        nodoHijo = lstCarga.AppendNode(Nothing, nodoHijo1)
                        nodoHijo.SetValue(colHdItem, adjustmentRule.DateEnd.ToString("yyyy"))
                        nodoHijo.StateImageIndex = 2
                    Else

                        nodoHijo = lstCarga.AppendNode(Nothing, nodoHijo1)
                        nodoHijo.SetValue(colHdItem, String.Format(TimeZoneStrings.DateRangeFormat(), adjustmentRule.DateStart.ToString("yyyy"), adjustmentRule.DateEnd.ToString("yyyy")))
                        nodoHijo.StateImageIndex = 2
                    End If

                    Dim starting As TimeZoneInfo.TransitionTime = adjustmentRule.DaylightTransitionStart
                    Dim ending As TimeZoneInfo.TransitionTime = adjustmentRule.DaylightTransitionEnd

                    Dim nodoRegla As DevExpress.XtraTreeList.Nodes.TreeListNode = lstCarga.AppendNode(Nothing, nodoHijo)
                    nodoRegla.SetValue(colHdItem, TimeZoneStrings.DaylightDeltaLabel())
                    ' DaylightDelta is the shift added while the rule is in effect, typically
                    ' 01:00.
                    nodoRegla.SetValue(colHdColumn, adjustmentRule.DaylightDelta)

                    ' Floating rules use Week (1 to 5, with 5 meaning the last week) and
                    ' DayOfWeek. Fixed rules use Day. Each branch reads only the fields valid for
                    ' its kind.
                    If Not starting.IsFixedDateRule Then

                        Dim nodoRuleInicio As DevExpress.XtraTreeList.Nodes.TreeListNode = lstCarga.AppendNode(Nothing, nodoHijo)
                        nodoRuleInicio.SetValue(colHdItem, TimeZoneStrings.TransitionStartLabel())
                        nodoRuleInicio.SetValue(colHdColumn, String.Format(TimeZoneStrings.FloatingTransitionFormat(), starting.TimeOfDay, starting.DayOfWeek, starting.Week, MonthName(starting.Month, False)))

                        Dim nodoRuleFin As DevExpress.XtraTreeList.Nodes.TreeListNode = lstCarga.AppendNode(Nothing, nodoHijo)
                        nodoRuleFin.SetValue(colHdItem, TimeZoneStrings.TransitionEndLabel())
                        nodoRuleFin.SetValue(colHdColumn, String.Format(TimeZoneStrings.FloatingTransitionFormat(), ending.TimeOfDay, ending.DayOfWeek, ending.Week, MonthName(ending.Month, False)))

                    Else

                        Dim nodoRuleInicio As DevExpress.XtraTreeList.Nodes.TreeListNode = lstCarga.AppendNode(Nothing, nodoHijo)
                        nodoRuleInicio.SetValue(colHdItem, TimeZoneStrings.TransitionStartLabel())
                        nodoRuleInicio.SetValue(colHdColumn, String.Format(TimeZoneStrings.FixedTransitionFormat(), starting.TimeOfDay, starting.Day, MonthName(starting.Month, False)))

                        Dim nodoRuleFin As DevExpress.XtraTreeList.Nodes.TreeListNode = lstCarga.AppendNode(Nothing, nodoHijo)
                        nodoRuleFin.SetValue(colHdItem, TimeZoneStrings.TransitionEndLabel())
                        nodoRuleFin.SetValue(colHdColumn, String.Format(TimeZoneStrings.FixedTransitionFormat(), ending.TimeOfDay, ending.Day, MonthName(ending.Month, False)))
                    End If
                Next

                lstCarga.ExpandAll()
            End If

        End If
    End Sub

    Private Sub BtnCerrar_Click(sender As Object, e As EventArgs) Handles BtnNull.Click
        Me.Close()
    End Sub

End Class
