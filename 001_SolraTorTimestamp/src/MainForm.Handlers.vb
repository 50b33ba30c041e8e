' Wires the main form's buttons, menus, grid events and tab switches to the shared AppSettings
' singleton and to helper methods of this partial class. Two grids share one set of copy, filter
' and export commands: GridView sits on the page whose accept button is the decode button, and
' DetailGridView on the page whose accept button is the encode button. Most command handlers read
' the selected tab page's name to decide which grid or helper to act on. Time zone, date format,
' theme and export folder choices are written to AppSettings as they change, and _timeZone is
' rebuilt from the same id. Load sets the title, locks layout customization, loads options and
' only then configures both grids.
Imports System.ComponentModel

Imports RENLAVO.Utilities.Patterns
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Navigation
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Partial Friend NotInheritable Class MainForm
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents ContextPrintItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ContextCloseItem As DevExpress.XtraBars.BarButtonItem

    ''' <summary>
    ''' Returning AfterInitialization makes the DevExpress form appear only after its initialization
    ''' has finished, not as soon as it is created.
    ''' </summary>
    Protected Overrides ReadOnly Property ShowMode As DevExpress.XtraEditors.FormShowMode
        Get
            Return DevExpress.XtraEditors.FormShowMode.AfterInitialization
        End Get
    End Property

    Private Sub ResetPattern(sender As Object, e As EventArgs) Handles ResetPatternButton.Click
        ' Restores the pattern combo to a fixed text taken from the string table and discards
        ' whatever the user had typed.
        GetPatternComboBox().Text = StringTable.GetString(1150578101)
    End Sub

    Private Sub HandleEncodeClick(sender As Object, e As EventArgs) Handles EncodeButton.Click
        OnParseDateClicked()
    End Sub

    Private Sub ResetTimeZone(sender As Object, e As EventArgs) Handles DecoderResetTimeZoneButton.Click, EncoderResetTimeZoneButton.Click
        ' The stored time zone id is taken from the new wrapper, so settings match _timeZone from
        ' the first load.
        _timeZone = New TimeZoneWrapper(AppInfo.GetDefaultTimeZoneId())
        SingletonBase(Of AppSettings).Instance.SetTimeZoneId(_timeZone.GetId())
        ' Both name boxes are updated because this handler serves the reset buttons on both pages,
        ' so the two pages always show the same zone.
        GetNameTextEdit().Text = _timeZone.GetDisplayName()
        GetNameEdit().Text = _timeZone.GetDisplayName()
    End Sub

    Private Sub PickTimeZone(sender As Object, e As EventArgs) Handles DecoderTimeZoneButton.Click, EncoderTimeZoneButton.Click
        Using dialog As New TimeZonePickerForm()
            ' The dialog opens with the stored id preselected. On any result other than OK,
            ' nothing is changed: not the settings, not _timeZone, not the name boxes.
            dialog.SetSelectedId(SingletonBase(Of AppSettings).Instance.GetTimeZoneId())
            If dialog.ShowDialog(Me) = DialogResult.OK Then
                GetNameTextEdit().Text = dialog.GetSelectedDisplayName()
                GetNameEdit().Text = dialog.GetSelectedDisplayName()
                ' The setting and the new TimeZoneWrapper take the same selected id, so the stored
                ' id and _timeZone stay in step.
                SingletonBase(Of AppSettings).Instance.SetTimeZoneId(dialog.GetSelectedId())
                _timeZone = New TimeZoneWrapper(dialog.GetSelectedId())
            End If
        End Using
    End Sub

    Private Sub FormatDateFromText(sender As Object, e As EventArgs) Handles DateFormatCombo.SelectedIndexChanged
        ' The combo text is stored first, because the value read back from GetDateFormat is the
        ' format string used for the date below, for SetCurrentDateText and for the encoder tab.
        SingletonBase(Of AppSettings).Instance.SetDateFormat(GetDateFormatCombo().Text)

        Dim parsedDate As Date
        ' TryParse uses the current culture. If the text does not parse, it is left exactly as
        ' typed and only the stored format changes.
        If Date.TryParse(GetEncoderDateEdit().Text, parsedDate) Then
            GetEncoderDateEdit().Text = parsedDate.ToString(SingletonBase(Of AppSettings).Instance.GetDateFormat())
        End If
    End Sub

    Private Sub ClearErrorText(sender As Object, e As EventArgs) Handles CategoryComboBox.SelectedIndexChanged
        ' Changing the category clears any validation error still shown on the value box.
        GetValueTextEdit().ErrorText = String.Empty
    End Sub

    Private Sub SaveThemeOnClose(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' The active SVG palette name is put into the settings before SaveOptions is called.
        SingletonBase(Of AppSettings).Instance.SetTheme(DevExpress.LookAndFeel.UserLookAndFeel.Default.ActiveSvgPaletteName)
        SaveOptions()
    End Sub

    Private Sub SizeToPrimaryScreen(sender As Object, e As EventArgs) Handles Me.HandleCreated
        Dim screenBounds = Screen.PrimaryScreen.Bounds
        ' With a 1920x1080 primary screen, the width is 1920/1.9 = 1010.5, which CInt rounds to
        ' the even 1010, and the height is 568.42, which becomes 568. The form is then centered at
        ' that size.
        Me.Size = New Drawing.Size(CInt(screenBounds.Width / 1.9), CInt(screenBounds.Height / 1.9))
        Me.CenterToScreen()
    End Sub

    Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The title is a format string filled with the product name and the version's Major and
        ' Minor joined by a separator string, so version 3.7 contributes "3" and "7".
        Me.Text = String.Format(StringTable.GetString(1150577760), Application.ProductName, String.Join(StringTable.GetString(1150579027), New Object() {My.Application.Info.Version.Major, My.Application.Info.Version.Minor}))

        ' Users cannot rearrange the bars or either layout control.
        GetBarManager().AllowCustomization = False
        GetBarManager().AllowQuickCustomization = False

        GetMainLayout().AllowCustomization = False
        GetFilterLayout().AllowCustomization = False

        ' The options are loaded before both grids are configured, and focus goes to the value box
        ' last.
        LoadOptions()
        ConfigureDecoderGrid()
        ConfigureEncoderGrid()

        GetValueTextEdit().Select()
    End Sub

    Private Sub SizeFilterBuilderForm(sender As Object, e As DevExpress.XtraGrid.Views.Base.FilterControlEventArgs) Handles GridView.FilterEditorCreated, DetailGridView.FilterEditorCreated
        Dim screenBounds = Screen.PrimaryScreen.Bounds
        ' The filter builder's window is sized to 1/2.5 of the primary screen, so a 1920x1080
        ' screen gives 768x432. The CType throws if the builder's form is not an XtraForm.
        CType(e.FilterBuilder.FindForm, XtraForm).Size = New Drawing.Size(CInt(screenBounds.Width / 2.5), CInt(screenBounds.Height / 2.5))
    End Sub

    Private Sub CopyCellOnControlC(sender As Object, e As KeyEventArgs) Handles GridView.KeyDown, DetailGridView.KeyDown
        Dim view = DirectCast(sender, GridView)
        ' Only Ctrl+C is handled. Text is copied only when the focused cell holds a non-null,
        ' non-empty value.
        If e.Control Then
            If e.KeyCode = Keys.C Then
                If view.GetRowCellValue(view.FocusedRowHandle, view.FocusedColumn) IsNot Nothing Then
                    If view.GetRowCellValue(view.FocusedRowHandle, view.FocusedColumn).ToString() <> String.Empty Then
                        Clipboard.SetText(view.GetRowCellValue(view.FocusedRowHandle, view.FocusedColumn).ToString())
                    End If
                End If

                ' Ctrl+C is marked handled even when nothing was copied, so the grid's own copy
                ' behavior never runs on these views.
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on every layout pass of GridView only, and turns off filtering for the column at
    ''' absolute index 2, the third column, whether or not it is visible.
    ''' </summary>
    Private Sub DisableFilterOnColumn(sender As Object, e As EventArgs) Handles GridView.Layout
        Dim view = DirectCast(sender, GridView)
        For Each column As GridColumn In view.Columns
            If column.AbsoluteIndex = 2 Then
                column.OptionsFilter.AllowFilter = False
            End If
        Next
    End Sub

    Private Sub ShowRowPopupMenu(sender As Object, e As DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventArgs) Handles GridView.PopupMenuShowing, DetailGridView.PopupMenuShowing
        ' Right-clicks outside a data row do nothing here. A right-click on a row first focuses
        ' and selects that row, so the menu commands act on the clicked row.
        If e.HitInfo.InRow Then
            Dim view = TryCast(sender, GridView)
            view.FocusedRowHandle = e.HitInfo.RowHandle
            view.GridControl.Select()

            view.SelectRow(view.FocusedRowHandle)

            ' The hit point is relative to the grid, so it is converted to screen coordinates
            ' before the popup is shown.
            GetContextMenu().ShowPopup(GetBarManager(), view.GridControl.PointToScreen(e.Point))
        End If
    End Sub

    Private Sub CloseForm(sender As Object, e As ItemClickEventArgs) Handles ExitItem.ItemClick
        Close()
    End Sub

    Private Sub ShowAboutForm(sender As Object, e As ItemClickEventArgs) Handles OpenDialogItem.ItemClick
        Using aboutDialog As New AboutForm()
            ' Shown modally with no owner window and disposed when closed.
            aboutDialog.ShowDialog()
        End Using
    End Sub

    Private Sub UpdateButtonsForPage(sender As Object, e As EventArgs) Handles ExportMenu.Popup
        Try
            ' The DetailGridView page enables only the three copy items and never touches the
            ' apply and preset filter items, which OnTabPageChanged has already disabled for that
            ' page. On any other page nothing changes. Any exception is swallowed, leaving the
            ' items as they were.
            Select Case GetTabPane().SelectedPage.Name
                Case StringTable.GetString(1150576165)
                    If GetGridView().RowCount > 0 Then
                        GetApplyFilterItem().Enabled = True
                        GetPresetFilterItem().Enabled = True
                        GetCopyAllItem().Enabled = True
                        GetCopyValueItem().Enabled = True
                        GetCopyRowsItem().Enabled = True
                    Else
                        GetApplyFilterItem().Enabled = False
                        GetPresetFilterItem().Enabled = False
                        GetCopyAllItem().Enabled = False
                        GetCopyValueItem().Enabled = False
                        GetCopyRowsItem().Enabled = False
                    End If

                    ' Clear Filter is enabled only while the grid has a non-empty active filter
                    ' string.
                    ClearFilterItem.Enabled = Not String.IsNullOrEmpty(GetGridView().ActiveFilterString)

                Case StringTable.GetString(1150576369)
                    If GetDetailGridView().RowCount > 0 Then
                        GetCopyAllItem().Enabled = True
                        GetCopyValueItem().Enabled = True
                        GetCopyRowsItem().Enabled = True
                    Else
                        GetCopyAllItem().Enabled = False
                        GetCopyValueItem().Enabled = False
                        GetCopyRowsItem().Enabled = False
                    End If

                    ClearFilterItem.Enabled = Not String.IsNullOrEmpty(GetDetailGridView().ActiveFilterString)
            End Select
        Catch

        End Try
    End Sub

    Private Sub CopyPageEntries(sender As Object, e As ItemClickEventArgs) Handles CopyAllItem.ItemClick
        Try
            Select Case GetTabPane().SelectedPage.Name
                Case StringTable.GetString(1150576165)
                    CopyDecoderEntries()
                Case StringTable.GetString(1150576369)
                    CopyEncoderEntries()
            End Select
        Catch

        End Try
    End Sub

    Private Sub ApplyDefaultFilter(sender As Object, e As ItemClickEventArgs) Handles ApplyFilterItem.ItemClick
        ' The filter string is a format string filled with the stored start and end dates. It is
        ' applied only to GridView, whichever page is shown.
        GetGridView().ActiveFilterString = String.Format(StringTable.GetString(1150577745), SingletonBase(Of AppSettings).Instance.GetStartDate(), SingletonBase(Of AppSettings).Instance.GetEndDate())
    End Sub

    Private Sub SetCurrentDateText(sender As Object, e As ItemClickEventArgs) Handles CurrentDateItem.ItemClick
        ' Uses the same stored format as FormatDateFromText and the empty-date fill in
        ' OnTabPageChanged.
        GetEncoderDateEdit().Text = Date.Now.ToString(SingletonBase(Of AppSettings).Instance.GetDateFormat())
    End Sub

    Private Sub ShowDateRangeDialog(sender As Object, e As ItemClickEventArgs) Handles DateRangeItem.ItemClick
        Using dateRangeForm As New DateRangeDialog()
            dateRangeForm.ShowDialog()
        End Using
    End Sub

    Private Sub ClearActiveFilter(sender As Object, e As ItemClickEventArgs) Handles ClearFilterItem.ItemClick
        ' Only the DetailGridView page clears that grid. Every other page, including the third
        ' one, clears GridView's filter.
        If GetTabPane().SelectedPage.Name = StringTable.GetString(1150576369) Then
            GetDetailGridView().ActiveFilter.Clear()
        Else
            GetGridView().ActiveFilter.Clear()
        End If
    End Sub

    Private Sub ShowTimeZoneForm(sender As Object, e As ItemClickEventArgs) Handles TimeZoneDetailsItem.ItemClick
        Using timeZoneDialog As New TimeZoneForm()
            timeZoneDialog.ShowDialog()
        End Using
    End Sub

    Private Sub CopyFocusedValue(sender As Object, e As ItemClickEventArgs) Handles CopyValueItem.ItemClick
        Try
            Select Case GetTabPane().SelectedPage.Name
                Case StringTable.GetString(1150576165)
                    CopyFocusedDecoderValue()
                Case StringTable.GetString(1150576369)
                    CopyFocusedEncoderValue()
            End Select
        Catch

        End Try
    End Sub

    Private Sub CopySelectedRows(sender As Object, e As ItemClickEventArgs) Handles CopyRowsItem.ItemClick
        CopyActiveGrid()
    End Sub

    Private Sub UpdateContextMenuItems(sender As Object, e As EventArgs) Handles ContextMenu.BeforePopup
        Try
            ' The export submenu is always enabled. The copy commands are enabled only when the
            ' current page's grid has rows.
            GetExportSubItem().Enabled = True

            ' Unlike the export menu handler, this one leaves the apply, preset and clear filter
            ' items untouched.
            Select Case GetTabPane().SelectedPage.Name
                Case StringTable.GetString(1150576165)
                    If GetGridView().RowCount > 0 Then
                        GetCopyAllItem().Enabled = True
                        GetCopyValueItem().Enabled = True
                        GetCopyRowsItem().Enabled = True
                    Else
                        GetCopyAllItem().Enabled = False
                        GetCopyValueItem().Enabled = False
                        GetCopyRowsItem().Enabled = False
                    End If
                Case StringTable.GetString(1150576369)
                    If GetDetailGridView().RowCount > 0 Then
                        GetCopyAllItem().Enabled = True
                        GetCopyValueItem().Enabled = True
                        GetCopyRowsItem().Enabled = True
                    Else
                        GetCopyAllItem().Enabled = False
                        GetCopyValueItem().Enabled = False
                        GetCopyRowsItem().Enabled = False
                    End If
            End Select
        Catch

        End Try
    End Sub

    Private Sub ExportGridToExcel(sender As Object, e As ItemClickEventArgs) Handles ExcelExportItem.ItemClick
        Dim view As GridView = Nothing

        Try
            ' If the page name matches neither grid page, view stays Nothing. Any exception from
            ' the dialog or the export is shown in an error message box.
            Dim currentTabName As String = GetTabPane().SelectedPage.Name
            Select Case currentTabName
                Case StringTable.GetString(1150576165)
                    view = GetGridView()
                Case StringTable.GetString(1150576369)
                    view = GetDetailGridView()
            End Select

            Using saveFile As New SaveFileDialog()
                ' Reset clears the dialog's defaults before the filter, start folder and overwrite
                ' prompt are set.
                saveFile.Reset()
                saveFile.Filter = ResourceStrings.GetExcelFilter()
                saveFile.InitialDirectory = SingletonBase(Of AppSettings).Instance.GetExportFolder()
                saveFile.OverwritePrompt = True

                If saveFile.ShowDialog() = DialogResult.OK Then
                    ' The folder is remembered as soon as OK is pressed, before exporting, so a
                    ' failed export still changes the stored folder.
                    SingletonBase(Of AppSettings).Instance.SetExportFolder(IO.Path.GetDirectoryName(saveFile.FileName))

                    ' A file whose lowercased extension equals the table string is written as
                    ' XLSX. Every other extension, including none, is written as XLS.
                    If IO.Path.GetExtension(saveFile.FileName).ToLowerInvariant() = StringTable.GetString(1150577683) Then
                        view.ExportToXlsx(saveFile.FileName)
                    Else
                        view.ExportToXls(saveFile.FileName)
                    End If
                End If
            End Using

        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, LocalizedStrings.GetProductCaption(), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ExportGridToPdf(sender As Object, e As ItemClickEventArgs) Handles PdfExportItem.ItemClick
        Dim view As GridView = Nothing

        Try
            Dim currentTabName As String = GetTabPane().SelectedPage.Name
            Select Case currentTabName
                Case StringTable.GetString(1150576165)
                    view = GetGridView()
                Case StringTable.GetString(1150576369)
                    view = GetDetailGridView()
            End Select

            Using saveFile As New SaveFileDialog()
                saveFile.Reset()
                saveFile.Filter = ResourceStrings.GetPdfFilter()
                saveFile.InitialDirectory = SingletonBase(Of AppSettings).Instance.GetExportFolder()
                saveFile.OverwritePrompt = True

                If saveFile.ShowDialog() = DialogResult.OK Then
                    SingletonBase(Of AppSettings).Instance.SetExportFolder(IO.Path.GetDirectoryName(saveFile.FileName))

                    ' These print options are set on the live view and stay set after the export,
                    ' so later exports and prints also expand details and use full best fit.
                    view.OptionsPrint.PrintDetails = True
                    view.OptionsPrint.ExpandAllDetails = True
                    view.OptionsView.BestFitMode = GridBestFitMode.Full

                    view.ExportToPdf(saveFile.FileName)
                End If
            End Using

        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, LocalizedStrings.GetProductCaption(), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub OpenProjectLink(sender As Object, e As ItemClickEventArgs) Handles ProjectLinkItem.ItemClick
        Try
            ' Opens the project address through the shell. Any failure is ignored without a
            ' message.
            Process.Start(AppInfo.GetProjectUrl())
        Catch

        End Try
    End Sub

    Private Sub OnTabPageChanged(sender As Object, e As EventArgs) Handles TabPane.SelectedPageChanged
        Dim currentTabName As String = DirectCast(sender, TabPane).SelectedPage.Name
        Select Case currentTabName
            Case StringTable.GetString(1150576165)
                ' AcceptButton makes Enter run the page's own action, and each page enables only
                ' the menu items that apply to its grid.
                AcceptButton = GetDecodeButton()
                GetCurrentDateItem().Enabled = False
                GetApplyFilterItem().Enabled = True
                GetPresetFilterItem().Enabled = True
                GetValueTextEdit().Select()
            Case StringTable.GetString(1150576369)
                AcceptButton = GetEncodeButton()
                GetCurrentDateItem().Enabled = True
                GetApplyFilterItem().Enabled = False
                GetPresetFilterItem().Enabled = False

                ' The current date is filled in only when the box is empty, so a date the user
                ' typed survives switching tabs.
                If String.IsNullOrEmpty(GetEncoderDateEdit().Text) Then
                    GetEncoderDateEdit().Text = Date.Now.ToString(SingletonBase(Of AppSettings).Instance.GetDateFormat())
                End If

                GetEncoderDateEdit().Select()
            ' On this page only the current-date item changes. AcceptButton and the other items keep
            ' their previous values.
            Case StringTable.GetString(1150577993)
                GetCurrentDateItem().Enabled = False
        End Select
    End Sub
End Class
