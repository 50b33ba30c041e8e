Imports System.ComponentModel
Imports System.IO
Imports System.Windows.Forms
Imports RENLAVO.Utilities.Configuration
Imports RENLAVO.Utilities.Patterns
Imports AppResources = SolraTor.Timestamp.My.Resources.Resources

''' <summary>
''' The main window as the program builds it: shown, typed into, its buttons and menu items clicked.
''' Captions, field names and filter criteria are string-table ids, so menu items are found by their
''' caption and bound grid cells read empty; the rows are read from the grids' lists.
''' </summary>
Public Class MainWindowTests

    Private Const Pattern As String = "yyyy-MM-dd HH:mm:ss"
    Private Const Utc As String = "UTC"

    Public Sub New()
        TestSettings.Use()
    End Sub

    Private Shared ReadOnly Property Settings As AppSettings
        Get
            Return SingletonBase(Of AppSettings).Instance
        End Get
    End Property

    Private Shared Function Open() As MainForm
        Settings.SetTimeZoneId(Utc)
        Dim form As New MainForm()
        form.Show()
        Return form
    End Function

    ''' <summary>Types a number into the decoder page and clicks its button.</summary>
    Private Shared Sub Decode(form As MainForm, text As String)
        form.CategoryComboBox.SelectedIndex = 0
        form.PatternComboBox.Text = Pattern
        form.ValueTextEdit.Text = text
        form.DecodeButton.PerformClick()
    End Sub

    Private Shared Function MenuItem(form As MainForm, item As DevExpress.XtraBars.BarItem) As ToolStripMenuItem
        Dim all = Function(items As ToolStripItemCollection) items.OfType(Of ToolStripMenuItem)()
        Dim found = all(form.MainMenuStrip.Items).ToList()
        For i = 0 To Integer.MaxValue
            If i >= found.Count Then Exit For
            If found(i).Text = item.Caption Then Return found(i)
            found.AddRange(all(found(i).DropDownItems))
        Next
        Return Nothing
    End Function

    Private Shared Sub Click(form As MainForm, item As DevExpress.XtraBars.BarItem)
        MenuItem(form, item).PerformClick()
    End Sub

    Private Shared Sub Popup(form As MainForm, menu As DevExpress.XtraBars.BarSubItem)
        MenuItem(form, menu).ShowDropDown()
        MenuItem(form, menu).HideDropDown()
    End Sub

    ''' <summary>Answers the next modal form the program opens: once it is shown, runs answer on it.</summary>
    Private Shared Sub WhenOpen(Of T As Form)(answer As Action(Of T))
        Dim timer As New Timer() With {.Interval = 100}
        Dim seen As Integer = 0
        AddHandler timer.Tick, Sub()
                                   Dim open = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible AndAlso Not TypeOf f Is MainForm)
                                   ' A few ticks more, so the form has filled itself (the file dialog lists its folder).
                                   If open Is Nothing Then Return
                                   seen += 1
                                   If seen < 5 Then Return
                                   timer.Dispose()
                                   answer(open)
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>Clicks an export item and saves to a temporary file in the save dialog it opens.</summary>
    Private Shared Function Export(form As MainForm, item As DevExpress.XtraBars.BarItem, fileName As String) As String
        Dim folder As String = Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        Dim path As String = IO.Path.Combine(folder, fileName)
        Settings.SetExportFolder(folder)
        WhenOpen(Of Form)(Sub(dialog)
                              dialog.Controls.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                              CType(dialog.AcceptButton, Button).PerformClick()
                          End Sub)
        Click(form, item)
        Return path
    End Function

    <Fact>
    Public Sub Decode_ANumber_FillsTheDecoderListWithItsReadings()
        Using form = Open()
            form.ValueTextEdit.Text = "1"
            form.ValueTextEdit.Text = String.Empty
            Assert.False(form.DecodeButton.Enabled)
            Decode(form, "1700000000")
            Dim rows = CType(form.GridControl.DataSource, BindingList(Of IDecoderEntry))
            Assert.Contains(rows, Function(r) r.DisplayName = String.Format(DCRes.Global_TimestampUTC, TypeDescriptions.DescribeType(ValueKind.UnixSeconds)) AndAlso r.FormattedValue = "2023-11-14 22:13:20")
            Assert.Equal(rows.Count, form.GridView.RowCount)
        End Using
    End Sub

    <Fact>
    Public Sub Decode_RefusedInput_ShowsTheErrorAndKeepsTheList()
        Using form = Open()
            Decode(form, "1700000000")
            Dim rows = form.GridControl.DataSource
            form.CategoryComboBox.SelectedIndex = 1
            form.ValueTextEdit.Text = "12G4"
            form.DecodeButton.PerformClick()
            Assert.NotEqual(String.Empty, form.ValueTextEdit.ErrorText)
            Assert.Same(rows, form.GridControl.DataSource)
        End Using
    End Sub

    <Fact>
    Public Sub Encode_ADate_FillsTheEncoderListInTheChosenForm()
        Using form = Open()
            form.TabPane.SelectedPage = form.DetailPage
            form.EncoderFormatCombo.SelectedIndex = 0
            form.EncoderDateEdit.Text = "2023-11-14 22:13:20"
            form.EncodeButton.PerformClick()
            Dim rows = CType(form.DetailGrid.DataSource, BindingList(Of IEncoderEntry))
            Assert.Equal("1700000000", rows.Single(Function(r) r.DisplayName.StartsWith(TypeDescriptions.GetTypeLabel(ValueKind.UnixSeconds))).Value)
        End Using
    End Sub

    <Fact>
    Public Sub CopyAll_PutsTheHeaderAndEveryRowOnTheClipboard()
        Using form = Open()
            Decode(form, "1700000000")
            Click(form, form.CopyAllItem)
            Dim lines = Clipboard.GetText().Split({Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)
            Assert.Equal(AppResources.EncoderAspects_Header & vbTab & AppResources.DataType_Numeric & vbTab & "1700000000", lines(0))
            Assert.Equal(form.GridView.RowCount + 1, lines.Length)
        End Using
    End Sub

    <Fact>
    Public Sub CopyFocusedCell_SkipsTheEmptyCellOfAHiddenFieldName()
        Using form = Open()
            Decode(form, "1700000000")
            Clipboard.SetText("before")
            Click(form, form.CopyValueItem)
            Assert.Equal("before", Clipboard.GetText())
        End Using
    End Sub

    <Fact>
    Public Sub CopySelectedRows_CopiesTheFocusedRowOfThePagesGrid()
        Using form = Open()
            Decode(form, "1700000000")
            Clipboard.SetText("before")
            Click(form, form.CopyRowsItem)
            ' The row's two visible cells, empty because their field names are hidden strings.
            Assert.Equal(vbTab, Clipboard.GetText())
        End Using
    End Sub

    <Fact>
    Public Sub ExportToText_WritesACaptionLineAndARowPerReading()
        Using form = Open()
            Decode(form, "1700000000")
            Dim path = Export(form, form.TextExportItem, "grid.txt")
            Assert.Equal(form.GridView.RowCount + 1, File.ReadAllLines(path).Length)
            Directory.Delete(IO.Path.GetDirectoryName(path), True)
        End Using
    End Sub

    <Fact>
    Public Sub ExportToExcel_WritesAWorkbookWithARowPerReading()
        Using form = Open()
            Decode(form, "1700000000")
            Dim path = Export(form, form.ExcelExportItem, "grid.xls")
            Using stream = File.OpenRead(path)
                Assert.Equal(form.GridView.RowCount, New NPOI.HSSF.UserModel.HSSFWorkbook(stream).GetSheetAt(0).LastRowNum)
            End Using
            Directory.Delete(IO.Path.GetDirectoryName(path), True)
        End Using
    End Sub

    <Fact>
    Public Sub ExportToPdf_WritesADocument()
        Using form = Open()
            Decode(form, "1700000000")
            Dim path = Export(form, form.PdfExportItem, "grid.pdf")
            Assert.True(PdfSharp.Pdf.IO.PdfReader.Open(path, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import).PageCount >= 1)
            Directory.Delete(IO.Path.GetDirectoryName(path), True)
        End Using
    End Sub

    <Fact>
    Public Sub TabSwitch_MovesTheAcceptButtonAndTheItemStates_AndFillsTheDate()
        Using form = Open()
            form.EncoderDateEdit.Text = String.Empty
            form.TabPane.SelectedPage = form.DetailPage
            Assert.Same(form.EncodeButton, form.AcceptButton)
            Assert.True(form.CurrentDateItem.Enabled)
            Assert.False(form.ApplyFilterItem.Enabled)
            Assert.NotEqual(String.Empty, form.EncoderDateEdit.Text)

            form.TabPane.SelectedPage = form.ListPage
            Assert.Same(form.DecodeButton, form.AcceptButton)
            Assert.False(form.CurrentDateItem.Enabled)
            Assert.True(form.PresetFilterItem.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Menus_EnableTheirCommandsOnlyForAGridWithRows_AndClearFilterOnlyWithAFilter()
        Using form = Open()
            Popup(form, form.ExportMenu)
            Assert.False(form.CopyAllItem.Enabled)
            Assert.False(form.ApplyFilterItem.Enabled)
            Popup(form, form.ActionMenu)
            Assert.False(form.ExportSubItem.Enabled)

            Decode(form, "1700000000")
            Popup(form, form.ExportMenu)
            Assert.True(form.CopyAllItem.Enabled)
            Assert.True(form.CopyRowsItem.Enabled)
            Assert.False(form.ClearFilterItem.Enabled)
            Popup(form, form.ActionMenu)
            Assert.True(form.ExportSubItem.Enabled)

            Click(form, form.ApplyFilterItem)
            Popup(form, form.ExportMenu)
            Assert.True(form.ClearFilterItem.Enabled)

            ' The rows' menu: its copy commands follow the encoder page's empty grid.
            form.TabPane.SelectedPage = form.DetailPage
            form.ContextMenu.ShowPopup(form.BarManager, form.PointToScreen(Drawing.Point.Empty))
            Assert.False(form.CopyAllItem.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Filters_SetAndClearTheCriteriaText_AndTheDateItemFillsTheEncoderDate()
        Using form = Open()
            Decode(form, "1700000000")
            Click(form, form.ApplyFilterItem)
            Assert.Equal(String.Format(StringTable.GetString(1150577745), Settings.GetStartDate(), Settings.GetEndDate()), form.GridView.ActiveFilterString)
            Click(form, form.ClearFilterItem)
            Assert.Equal(String.Empty, form.GridView.ActiveFilterString)
            Click(form, form.PresetFilterItem)
            Assert.Equal(StringTable.GetString(1150577709), form.DetailGridView.ActiveFilterString)

            form.TabPane.SelectedPage = form.DetailPage
            Popup(form, form.ExportMenu)
            Click(form, form.ClearFilterItem)
            Assert.Equal(String.Empty, form.DetailGridView.ActiveFilterString)
            form.DateFormatCombo.SelectedIndex = form.DateFormatCombo.Properties.Items.IndexOf(AppResources.CultureInfoDisplayName_German_Germany)
            form.EncoderDateEdit.Text = String.Empty
            Click(form, form.CurrentDateItem)
            Assert.True(Date.TryParseExact(form.EncoderDateEdit.Text, "dd.MM.yyyy HH:mm:ss", Nothing, Globalization.DateTimeStyles.None, Nothing))
        End Using
    End Sub

    <Fact>
    Public Sub TimeZone_PickSetsTheChosenZone_AndResetGoesBackToTheDefault()
        Dim zone = TimeZoneInfo.GetSystemTimeZones()(0)
        Using form = Open()
            WhenOpen(Of TimeZonePickerForm)(Sub(picker)
                                                Dim first = picker.TimeZoneTree.Nodes.First()
                                                first.Expanded = True
                                                picker.TimeZoneTree.SetFocusedNode(first.Nodes.First())
                                                picker.OkButton.PerformClick()
                                            End Sub)
            form.DecoderTimeZoneButton.PerformClick()
            Assert.Equal(zone.Id, Settings.GetTimeZoneId())
            Assert.Equal(zone.DisplayName, form.NameTextEdit.Text)
            Assert.Equal(zone.DisplayName, form.NameEdit.Text)

            ' The default zone's id is a hidden string, which names no zone: the wrapper takes the local one.
            form.DecoderResetTimeZoneButton.PerformClick()
            Assert.Equal(TimeZoneInfo.Local.Id, Settings.GetTimeZoneId())
            Assert.Equal(TimeZoneInfo.Local.DisplayName, form.NameTextEdit.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Pattern_PreviewsTheDateOrMarksABadPattern_AndResetPutsTheDefault()
        Using form = Open()
            form.PatternComboBox.Text = "yyyy"
            Assert.Equal(Date.Now.Year.ToString(), form.PatternPreviewTextEdit.Text)
            Assert.Equal(String.Empty, form.PatternComboBox.ErrorText)

            form.PatternComboBox.Text = "%"
            Assert.Equal(String.Empty, form.PatternPreviewTextEdit.Text)
            Assert.NotEqual(String.Empty, form.PatternComboBox.ErrorText)

            form.ResetPatternButton.PerformClick()
            Assert.Equal(StringTable.GetString(1150578101), form.PatternComboBox.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Menu_OpensAboutTheDateRangeAndTheZoneDetails()
        Using form = Open()
            WhenOpen(Of AboutForm)(Sub(about) about.OkButton.PerformClick())
            Click(form, form.OpenDialogItem)
            WhenOpen(Of DateRangeDialog)(Sub(range) range.Close())
            Click(form, form.DateRangeItem)
            WhenOpen(Of TimeZoneForm)(Sub(details) details.Close())
            Click(form, form.TimeZoneDetailsItem)
            Assert.Empty(Application.OpenForms.OfType(Of Form)().Where(Function(f) f IsNot form))
        End Using
    End Sub

    <Fact>
    Public Sub Settings_AreSavedOnCloseAndRestoredAtTheNextLoad()
        Using form = Open()
            form.PatternComboBox.Text = "dd.MM.yyyy"
            form.CategoryComboBox.SelectedIndex = 2
            form.EncoderFormatCombo.SelectedIndex = 3
            form.DateFormatCombo.Text = AppResources.CultureInfoDisplayName_Czech_CzechRepublic
            Click(form, form.ExitItem)
            Assert.False(form.Visible)
        End Using
        Assert.Equal("dd.MM.yyyy", New XmlConfig().GetString("BarcodeTypes", Nothing))

        Using form = Open()
            Assert.Equal("dd.MM.yyyy", form.PatternComboBox.Text)
            Assert.Equal(2, form.CategoryComboBox.SelectedIndex)
            Assert.Equal(3, form.EncoderFormatCombo.SelectedIndex)
            Assert.Equal(AppResources.CultureInfoDisplayName_Czech_CzechRepublic, form.DateFormatCombo.Text)
        End Using
    End Sub

End Class
