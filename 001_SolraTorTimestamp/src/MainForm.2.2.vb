' Handles the main window's events: formatting the date field, keeping toolbar buttons in step
' with the active tab page, exporting and copying grid data, filtering the query grid and
' restricting what can be typed into the value box. Most handlers read the Name of the control
' selected in _manager_page, compare it with two decoded page names, and then act on either
' _grid_query_view or _grid_history_view. The export handlers use the AppSettings singleton to
' remember the last export folder. The date handler stores the date format in that singleton and
' reads it back.
Imports System.IO
Imports Coding.Utilities
Imports Coding.Utilities.Patterns
Imports Coding.Utilities.Extensions
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors

Partial Friend NotInheritable Class MainForm
    Inherits XtraForm

#Region "GroupBox Criteria Query"

    ''' <summary>
    ''' Holds the value-box format last chosen in _combobox_options; OnValueKeyPress refreshes it on
    ''' every non-control key press before checking the key.
    ''' </summary>
    Private _selectedFormat As EncodingInfo

    ''' <summary>
    ''' Stores the prefix box's text as the date format before re-reading it, so the reformat below
    ''' already uses the new pattern. When the date box holds no parseable date under the current
    ''' culture, only the format is saved and the box is left untouched.
    ''' </summary>
    Private Sub OnDateChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dt As DateTime
        SingletonBase(Of AppSettings).Instance.SetDateFormat(Me._text_prefix.Text)
        If DateTime.TryParse(Me._text_date_time.Text, dt) Then
            Me._text_date_time.Text = dt.ToString(SingletonBase(Of AppSettings).Instance.GetDateFormat())
        End If
    End Sub

    ''' <summary>
    ''' Empties the criteria panel's error text, so a shown error disappears once this event fires.
    ''' </summary>
    Private Sub ClearDateError(ByVal sender As Object, ByVal e As System.EventArgs)
        Me._panel_criteria_value.ErrorText = String.Empty
    End Sub
    ''' <summary>
    ''' Builds the title from a decoded format string, the product name and the major and minor
    ''' version numbers joined by a decoded separator. Toolbar customization is locked before the
    ''' grids are configured. The criteria panel is selected last so it has focus when the window
    ''' first appears.
    ''' </summary>
    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Text = String.Format(StringDecoder.GetString(705277389), Application.ProductName, String.Join(StringDecoder.GetString(705279228), New Object() {My.Application.Info.Version.Major, My.Application.Info.Version.Minor}))
        Me._layout_toolbar_action.AllowCustomization = False
        Me._layout_toolbar_action.AllowQuickCustomization = False
        Me._layout_toolbar_selection.AllowCustomization = False
        Me._layout_toolbar_navigate.AllowCustomization = False
        Me.InitializeControls()
        Me.ConfigureDecoderGrid()
        Me.ConfigureEncoderGrid()
        Me._panel_criteria_value.Select()
    End Sub
    ''' <summary>
    ''' Sizes the filter builder's window to 1/2.5 of the primary screen in each direction, for
    ''' example 1920x1080 gives 768x432. The cast expects the builder's form to be an XtraForm.
    ''' </summary>
    Private Sub SizeFilterForm(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FilterControlEventArgs)
        Dim fm_form As DevExpress.XtraEditors.XtraForm = DirectCast(e.FilterBuilder.FindForm, DevExpress.XtraEditors.XtraForm)
        fm_form.Size = New Size(CInt(Screen.PrimaryScreen.Bounds.Width / 2.5), CInt(Screen.PrimaryScreen.Bounds.Height / 2.5))
    End Sub
    ''' <summary>
    ''' Ctrl+C copies the focused cell's text, and only when the cell value is not Nothing and its
    ''' text is not empty.
    ''' </summary>
    Private Sub OnGridKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim current_view As GridView = DirectCast(sender, GridView)
        If (e.Control = True) Then
            If (e.KeyCode = Keys.C) Then
                If (current_view.GetRowCellValue(current_view.FocusedRowHandle, current_view.FocusedColumn) IsNot Nothing) Then
                    If (Not current_view.GetRowCellValue(current_view.FocusedRowHandle, current_view.FocusedColumn).ToString = String.Empty) Then
                        Clipboard.SetText(current_view.GetRowCellValue(current_view.FocusedRowHandle, current_view.FocusedColumn).ToString)
                    End If
                End If
                ' The key is marked handled even when nothing was copied, so the grid's own Ctrl+C
                ' copy never runs.
                e.Handled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Turns off filtering for the column whose AbsoluteIndex is 2, the third column in the view's
    ''' column collection, whether or not it is visible; every other column keeps its setting.
    ''' </summary>
    Private Sub DisableThirdColumnFilter(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim current_view As GridView = DirectCast(sender, GridView)
        For Each current_column As DevExpress.XtraGrid.Columns.GridColumn In current_view.Columns
            If (current_column.AbsoluteIndex <> 2) Then
                Continue For
            End If
            current_column.OptionsFilter.AllowFilter = False
        Next
    End Sub
    ''' <summary>
    ''' Only a right-click on a data row shows the menu. That row is focused, the grid takes focus
    ''' and the row is selected before the menu opens, so menu actions work on the clicked row.
    ''' e.Point is in grid coordinates and is converted to screen coordinates for ShowPopup.
    ''' </summary>
    Private Sub OnGridPopupMenuShowing(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventArgs)
        Dim current_view As GridView = TryCast(sender, GridView)
        If (e.HitInfo.InRow) Then
            current_view.FocusedRowHandle = e.HitInfo.RowHandle
            current_view.GridControl.Select()
            current_view.SelectRow(current_view.FocusedRowHandle)
            Me.GetContextMenu.ShowPopup(Me._layout_toolbar_action, current_view.GridControl.PointToScreen(e.Point))
        End If
    End Sub
    ''' <summary>
    ''' Does the same as DisableThirdColumnFilter: only the column at AbsoluteIndex 2 loses its
    ''' filter option.
    ''' </summary>
    Private Sub DisableThirdColumnFilterOnLoad(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim current_view As GridView = DirectCast(sender, GridView)
        For Each current_column As DevExpress.XtraGrid.Columns.GridColumn In current_view.Columns
            If (current_column.AbsoluteIndex <> 2) Then
                Continue For
            End If
            current_column.OptionsFilter.AllowFilter = False
        Next
    End Sub

    ''' <summary>
    ''' Enables the tools sub-item only when the grid of the selected page has at least one row. Any
    ''' exception, such as SelectedPage not being a Control, is swallowed and the item keeps its
    ''' previous state.
    ''' </summary>
    Private Sub UpdateBarItemsState(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim current_parent_name As String = String.Empty
        Try
            current_parent_name = DirectCast(Me._manager_page.SelectedPage, Control).Name
            Select Case current_parent_name
                Case StringDecoder.GetString(705275784)
                    If (Me._grid_query_view.RowCount > 0) Then
                        Me.GetToolsSubItem.Enabled = True
                    Else
                        Me.GetToolsSubItem.Enabled = False
                    End If
                Case StringDecoder.GetString(705275740)
                    If (Me._grid_history_view.RowCount > 0) Then
                        Me.GetToolsSubItem.Enabled = True
                    Else
                        Me.GetToolsSubItem.Enabled = False
                    End If
            End Select
        Catch ex As Exception
        End Try
    End Sub
    Private Sub OnExitClicked(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        Me.Close()
    End Sub
    Private Sub OnInfoClicked(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        Using dialog As AboutForm = New AboutForm
            dialog.ShowDialog(Me)
        End Using
    End Sub
#End Region
#Region "Toolbar Action Tools "
    ''' <summary>
    ''' On the query page, five buttons follow whether the query grid has rows. On the history page,
    ''' only the three export and save buttons follow the history grid. The date-filter and close
    ''' buttons are left as they were on the history page.
    ''' </summary>
    Private Sub UpdateGridBarStates(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim current_parent_name As String = String.Empty
        Try
            current_parent_name = DirectCast(Me._manager_page.SelectedPage, Control).Name
            Select Case current_parent_name
                Case StringDecoder.GetString(705275784)
                    If (Me._grid_query_view.RowCount > 0) Then
                        Me._bar_button_filter_date_time.Enabled = True
                        Me.GetCloseBarButton.Enabled = True
                        Me._bar_button_export_view.Enabled = True
                        Me.GetSaveBarButton.Enabled = True
                        Me.GetExportBarButton.Enabled = True
                    Else
                        Me._bar_button_filter_date_time.Enabled = False
                        Me.GetCloseBarButton.Enabled = False
                        Me._bar_button_export_view.Enabled = False
                        Me.GetSaveBarButton.Enabled = False
                        Me.GetExportBarButton.Enabled = False
                    End If
                    ' The button from GetRedoBarButton is enabled exactly when the query grid has
                    ' a non-empty active filter string.
                    Me.GetRedoBarButton.Enabled = (Not String.IsNullOrEmpty(Me._grid_query_view.ActiveFilterString))
                Case StringDecoder.GetString(705275740)
                    If (Me._grid_history_view.RowCount > 0) Then
                        Me._bar_button_export_view.Enabled = True
                        Me.GetSaveBarButton.Enabled = True
                        Me.GetExportBarButton.Enabled = True
                    Else
                        Me._bar_button_export_view.Enabled = False
                        Me.GetSaveBarButton.Enabled = False
                        Me.GetExportBarButton.Enabled = False
                    End If
                    ' Same rule as on the query page, applied to the history grid's filter string.
                    Me.GetRedoBarButton.Enabled = (Not String.IsNullOrEmpty(Me._grid_history_view.ActiveFilterString))
            End Select
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Picks the grid from the selected page, asks for a file name, then writes XLSX or XLS. If the
    ''' page name matches neither case, current_view stays Nothing and the export call throws; the
    ''' message box below then reports it.
    ''' </summary>
    Private Sub ExportGridToExcel(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        Dim current_view As GridView = Nothing
        Dim current_parent_name As String = String.Empty
        Try
            current_parent_name = DirectCast(Me._manager_page.SelectedPage, Control).Name
            Select Case current_parent_name
                Case StringDecoder.GetString(705275784)
                    current_view = Me._grid_query_view
                Case StringDecoder.GetString(705275740)
                    current_view = Me._grid_history_view
            End Select
            Using save_file_dialog As SaveFileDialog = New SaveFileDialog()
                ' Reset clears any dialog defaults before the filter, start folder and overwrite
                ' prompt are set.
                save_file_dialog.Reset()
                save_file_dialog.Filter = ResourceStrings.GetExcelFilter()
                save_file_dialog.InitialDirectory = SingletonBase(Of AppSettings).Instance.GetExportFolder()
                save_file_dialog.OverwritePrompt = True
                If (save_file_dialog.ShowDialog() = DialogResult.OK) Then
                    ' The chosen folder is saved to settings before exporting, so it is remembered
                    ' even if the export then fails.
                    SingletonBase(Of AppSettings).Instance.SetExportFolder(Path.GetDirectoryName(save_file_dialog.FileName))
                    ' The extension is lower-cased before comparing it with the decoded string. A
                    ' match writes XLSX, and any other extension, including one the user typed,
                    ' writes XLS.
                    If Path.GetExtension(save_file_dialog.FileName).ToLowerInvariant = StringDecoder.GetString(705277370) Then
                        current_view.ExportToXlsx(save_file_dialog.FileName)
                    Else
                        current_view.ExportToXls(save_file_dialog.FileName)
                    End If
                End If
            End Using
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, MessageCaptions.GetInformationCaption(), MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub
    ''' <summary>
    ''' Works like ExportGridToExcel with a PDF filter, but first sets print and best-fit options on
    ''' the view.
    ''' </summary>
    Private Sub ExportGridToPdf(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        Dim current_view As GridView = Nothing
        Dim current_parent_name As String = String.Empty
        Try
            current_parent_name = DirectCast(Me._manager_page.SelectedPage, Control).Name
            Select Case current_parent_name
                Case StringDecoder.GetString(705275784)
                    current_view = Me._grid_query_view
                Case StringDecoder.GetString(705275740)
                    current_view = Me._grid_history_view
            End Select
            Using save_file_dialog As SaveFileDialog = New SaveFileDialog()
                save_file_dialog.Reset()
                save_file_dialog.Filter = ResourceStrings.GetPdfFilter()
                save_file_dialog.InitialDirectory = SingletonBase(Of AppSettings).Instance.GetExportFolder()
                save_file_dialog.OverwritePrompt = True
                If (save_file_dialog.ShowDialog() = DialogResult.OK) Then
                    SingletonBase(Of AppSettings).Instance.SetExportFolder(Path.GetDirectoryName(save_file_dialog.FileName))
                    ' These options stay set on the view after the export, so later exports and
                    ' prints also expand details and use full best-fit.
                    current_view.OptionsPrint.PrintDetails = True
                    current_view.OptionsPrint.ExpandAllDetails = True
                    current_view.OptionsView.BestFitMode = GridBestFitMode.Full
                    current_view.ExportToPdf(save_file_dialog.FileName)
                End If
            End Using
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, MessageCaptions.GetInformationCaption(), MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub
    ''' <summary>
    ''' Works like ExportGridToExcel with a text filter and a single plain-text export; errors are
    ''' shown with the information caption and a Hand icon.
    ''' </summary>
    Private Sub ExportGridToText(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        Dim current_view As GridView = Nothing
        Dim current_parent_name As String = String.Empty
        Try
            current_parent_name = DirectCast(Me._manager_page.SelectedPage, Control).Name
            Select Case current_parent_name
                Case StringDecoder.GetString(705275784)
                    current_view = Me._grid_query_view
                Case StringDecoder.GetString(705275740)
                    current_view = Me._grid_history_view
            End Select
            Using save_file_dialog As SaveFileDialog = New SaveFileDialog()
                save_file_dialog.Reset()
                save_file_dialog.Filter = ResourceStrings.GetTextFilter()
                save_file_dialog.InitialDirectory = SingletonBase(Of AppSettings).Instance.GetExportFolder()
                save_file_dialog.OverwritePrompt = True
                If (save_file_dialog.ShowDialog() = DialogResult.OK) Then
                    SingletonBase(Of AppSettings).Instance.SetExportFolder(Path.GetDirectoryName(save_file_dialog.FileName))
                    current_view.ExportToText(save_file_dialog.FileName)
                End If
            End Using
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, MessageCaptions.GetInformationCaption(), MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub
    Private Sub OnSettingsClicked(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        Using dialog As QuaternaryForm = New QuaternaryForm
            dialog.ShowDialog()
        End Using
    End Sub
    ''' <summary>
    ''' Clears the query grid's filter whichever page is selected; the history grid is not touched.
    ''' </summary>
    Private Sub ClearActiveFilter(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        Me._grid_query_view.ActiveFilter.Clear()
    End Sub
    Private Sub OnOptionsClicked(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        Using dialog As OptionsDialog = New OptionsDialog()
            dialog.ShowDialog()
        End Using
    End Sub
    ''' <summary>
    ''' Opens the help address with the system's default handler. A failure to start it is silently
    ''' ignored.
    ''' </summary>
    Private Sub OnHelpClicked(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        Try
            Process.Start(HelpLinks.GetHelpAddress())
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The tools sub-item is enabled before the page lookup, so it stays enabled even if that
    ''' lookup throws. Only the export and save buttons are then set from the row count of the
    ''' selected page's grid.
    ''' </summary>
    Private Sub UpdateBarItemsOnLoad(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim current_parent_name As String = String.Empty
        Try
            Me.GetToolsSubItem.Enabled = True
            current_parent_name = DirectCast(Me._manager_page.SelectedPage, Control).Name
            Select Case current_parent_name
                Case StringDecoder.GetString(705275784)
                    If (Me._grid_query_view.RowCount > 0) Then
                        Me._bar_button_export_view.Enabled = True
                        Me.GetSaveBarButton.Enabled = True
                        Me.GetExportBarButton.Enabled = True
                    Else
                        Me._bar_button_export_view.Enabled = False
                        Me.GetSaveBarButton.Enabled = False
                        Me.GetExportBarButton.Enabled = False
                    End If
                Case StringDecoder.GetString(705275740)
                    If (Me._grid_history_view.RowCount > 0) Then
                        Me._bar_button_export_view.Enabled = True
                        Me.GetSaveBarButton.Enabled = True
                        Me.GetExportBarButton.Enabled = True
                    Else
                        Me._bar_button_export_view.Enabled = False
                        Me.GetSaveBarButton.Enabled = False
                        Me.GetExportBarButton.Enabled = False
                    End If
            End Select
        Catch ex As Exception
        End Try
    End Sub
#End Region
#Region "Toolbar Select Tools"
    ''' <summary>
    ''' Sends the copy to the decoder routine on the query page and to the encoder routine on the
    ''' history page. Any other page name does nothing, and exceptions are swallowed.
    ''' </summary>
    Private Sub OnCopyEntriesClicked(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        Dim current_parent_name As String = String.Empty
        Try
            current_parent_name = DirectCast(Me._manager_page.SelectedPage, Control).Name
            Select Case current_parent_name
                Case StringDecoder.GetString(705275784)
                    Me.CopyDecodedEntriesToClipboard()
                Case StringDecoder.GetString(705275740)
                    Me.CopyEncodedEntriesToClipboard()
            End Select
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Same page routing as OnCopyEntriesClicked, but copies only the focused value.
    ''' </summary>
    Private Sub OnCopyValueClicked(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        Dim current_parent_name As String = String.Empty
        Try
            current_parent_name = DirectCast(Me._manager_page.SelectedPage, Control).Name
            Select Case current_parent_name
                Case StringDecoder.GetString(705275784)
                    Me.CopyFocusedDecoderValue()
                Case StringDecoder.GetString(705275740)
                    Me.CopyFocusedEncoderValue()
            End Select
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the two handlers above, this one does no page check here and leaves that to
    ''' CopySelectedPageValue.
    ''' </summary>
    Private Sub OnCopySelectionClicked(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        Me.CopySelectedPageValue()
    End Sub
#End Region
#Region "Toolbar Filter Tools"
    ''' <summary>
    ''' Fills a decoded filter template with the start date as {0} and the end date as {1}, both
    ''' read from settings at click time, and applies it to the query grid only.
    ''' </summary>
    Private Sub ApplyDateRangeFilter(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        Me._grid_query_view.ActiveFilterString = String.Format(StringDecoder.GetString(705277436), SingletonBase(Of AppSettings).Instance.GetStartDate(), SingletonBase(Of AppSettings).Instance.GetEndDate())
    End Sub
    ''' <summary>
    ''' Replaces the query grid's filter string with a fixed decoded value.
    ''' </summary>
    Private Sub ClearFilterText(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        Me._grid_query_view.ActiveFilterString = StringDecoder.GetString(705277312)
    End Sub
#End Region

    ''' <summary>
    ''' Control characters such as Backspace always pass. Any other key is kept only if the selected
    ''' format allows it; otherwise e.Handled suppresses it. The combo box must have an EncodingInfo
    ''' selected, or the cast or the GetByteOrder call fails.
    ''' </summary>
    Private Sub OnValueKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim current_textbox As TextEdit = DirectCast(sender, TextEdit)
        If Not Char.IsControl(e.KeyChar) Then
            Me._selectedFormat = DirectCast(Me._combobox_options.SelectedItem, EncodingInfo)
            Select Case Me._selectedFormat.GetByteOrder()
                ' Text format accepts every character.
                Case TimestampFormat.Text
                    Return
                ' Both hex formats accept only hex digits; endianness does not change which keys
                ' are allowed.
                Case TimestampFormat.HexLittleEndian, TimestampFormat.HexBigEndian
                    If (e.KeyChar.IsHexDigit()) Then
                        Return
                    End If
                ' Numeric accepts digits, signs, E/e for exponents and the UI culture's decimal
                ' separator. For example, "1.5e-3" can be typed where the separator is "." but not
                ' where it is ",". Only single characters are checked, so the order of the
                ' characters is not validated here.
                Case TimestampFormat.Numeric
                    If (Char.IsNumber(e.KeyChar) OrElse (e.KeyChar) = "-"c OrElse (e.KeyChar) = "+"c OrElse CStr(e.KeyChar) = Globalization.CultureInfo.CurrentUICulture.NumberFormat.NumberDecimalSeparator OrElse (e.KeyChar) = "E"c OrElse (e.KeyChar) = "e"c) Then
                        Return
                    End If
            End Select
            e.Handled = True
        End If
    End Sub
#Region "GroupBox Data Value Filter subordinate"
    ''' <summary>
    ''' Clears the date box's error text and enables _container_macro only while the date box has
    ''' text. An empty box disables it and returns early.
    ''' </summary>
    Private Sub UpdateRequiredFieldState(ByVal sender As Object, ByVal e As System.EventArgs)
        Me._text_date_time.ErrorText = String.Empty
        If String.IsNullOrEmpty(Me._text_date_time.Text) Then
            Me._container_macro.Enabled = False
            Return
        End If
        Me._container_macro.Enabled = True
    End Sub
#End Region
End Class
