' Handles the main form's decoder and encoder workflows. The Apply methods turn the user's input
' into entry lists and bind them to the two grids. The copy methods send those grids to the
' clipboard, either as tab-separated text or one focused cell at a time. InitializeControls fills
' the combo boxes and creates the shared time-zone converter from AppSettings, so it must run
' before either Apply method. SaveSettings writes the current choices back and runs at the start
' of each Apply, so they are stored even when the input is rejected.
Imports System.Text
Imports Coding.Utilities

Partial Friend NotInheritable Class MainForm
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Created in InitializeControls from the stored time-zone id and passed to both the decoder
    ''' and the encoder, so it is Nothing until that method has run.
    ''' </summary>
    Private _timeZone As TimeConverter

    ''' <summary>
    ''' Builds a header line from a keyed label, the selected format and the raw input, then one
    ''' line per entry with its display name and formatted value. An unbound or empty grid copies
    ''' nothing and leaves the clipboard unchanged.
    ''' </summary>
    Private Sub CopyDecodedEntriesToClipboard()
        Dim aentries As ComponentModel.BindingList(Of IDecoderEntry) = gridControlDecoder.DataSource
        Dim sb As New StringBuilder
        If aentries IsNot Nothing Then
            If Not aentries.Count <= 0 Then
                ' Fields are separated by tabs, so each lands in its own column when pasted into
                ' a spreadsheet.
                sb.Append(StringDecoder.GetString(705281838)).Append(ControlChars.Tab).Append((comboBoxDecoderFormat.EditValue).ToString).Append(ControlChars.Tab).AppendLine(textEditDecoderInput.Text)

                For Each adecoderentry In aentries
                    sb.Append(adecoderentry.DisplayName).Append(ControlChars.Tab).AppendLine(adecoderentry.FormattedValue)
                Next

                Clipboard.SetText(sb.ToString())
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uses the same layout as the decoder copy, but the header holds only a label and the input
    ''' text, and each row uses Value instead of FormattedValue.
    ''' </summary>
    Private Sub CopyEncodedEntriesToClipboard()
        Dim aentries As ComponentModel.BindingList(Of IEncoderEntry) = gridControlEncoder.DataSource
        Dim sb As New StringBuilder
        If aentries IsNot Nothing Then
            If Not aentries.Count <= 0 Then
                sb.Append(StringDecoder.GetString(705274849)).Append(ControlChars.Tab).AppendLine(textEditEncoderInput.Text)

                For Each aencoderentry In aentries
                    sb.Append(aencoderentry.DisplayName).Append(ControlChars.Tab).AppendLine(aencoderentry.Value)
                Next

                Clipboard.SetText(sb.ToString())
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clears the clipboard before writing the cell, skips null or empty cells, and swallows any
    ''' conversion or clipboard error, so a failed copy does nothing.
    ''' </summary>
    Private Sub CopyFocusedDecoderValue()
        Dim acellvalue As String

        If gridViewDecoder.GetFocusedValue IsNot Nothing Then
            Try
                acellvalue = CStr(gridViewDecoder.GetFocusedValue)
                If Not String.IsNullOrEmpty(acellvalue) Then
                    Clipboard.Clear()
                    Clipboard.SetText(acellvalue)
                End If
            Catch
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Follows the same rules as CopyFocusedDecoderValue, applied to the encoder grid.
    ''' </summary>
    Private Sub CopyFocusedEncoderValue()
        Dim acellvalue As String

        If gridViewEncoder.GetFocusedValue IsNot Nothing Then
            Try
                acellvalue = CStr(gridViewEncoder.GetFocusedValue)
                If Not String.IsNullOrEmpty(acellvalue) Then
                    Clipboard.Clear()
                    Clipboard.SetText(acellvalue)
                End If
            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Chooses the grid by comparing the selected page's Name with two keyed strings. A page that
    ''' matches neither copies nothing, and any exception, such as when no page is selected, ends
    ''' the method quietly.
    ''' </summary>
    Private Sub CopySelectedPageValue()
        Dim aactivepage As String
        Try
            aactivepage = tabPanePages.SelectedPage.Name
            Select Case aactivepage
                Case StringDecoder.GetString(705275784)
                    gridViewDecoder.CopyToClipboard()
                Case StringDecoder.GetString(705275740)
                    gridViewEncoder.CopyToClipboard()
            End Select
        Catch ex As Exception
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Persists settings, stores the chosen format in _selectedFormat, validates the text with a
    ''' parser for that format's byte order, then decodes it and rebinds the grid.
    ''' </summary>
    Private Sub ApplyDecoderInput()
        SaveSettings()
        _selectedFormat = comboBoxDecoderFormat.SelectedItem
        Dim aparser As New ValueParser(_selectedFormat.GetByteOrder())
        ' When validation fails, the parser's value is written back and the error shown, and the
        ' grid keeps its previous rows.
        If Not aparser.Validate(textEditDecoderInput.Text) Then
            textEditDecoderInput.Text = aparser.GetValue()
            textEditDecoderInput.SelectAll()
            textEditDecoderInput.ErrorText = aparser.GetErrorMessage()
        Else
            textEditDecoderInput.Text = aparser.GetValue()
            Dim aparseresult As New ParseResult(aparser)
            ' A result whose value is Nothing only sets the error text, and decoding and rebinding
            ' still go ahead afterwards.
            If aparseresult.GetValue() Is Nothing Then
                textEditDecoderInput.SelectAll()
                textEditDecoderInput.ErrorText =
                    StringDecoder.GetString(705277350)
            End If

            ' The date pattern read here is the one SaveSettings has just copied from
            ' comboBoxPattern.
            Dim adecoder As New TimestampDecoder(_timeZone, Patterns.SingletonBase(Of AppSettings).Instance.GetDatePattern())
            adecoder.Decode(aparseresult)
            gridControlDecoder.DataSource = adecoder.Entries()
        End If
    End Sub
    ''' <summary>
    ''' Trims the input and writes it back to the box, then parses it with DateTime.TryParse under
    ''' the current culture. On failure the error is flagged and the grid is left as it was.
    ''' </summary>
    Private Sub ApplyEncoderInput()
        SaveSettings()
        textEditEncoderInput.Text = textEditEncoderInput.Text.Trim
        Dim adatetimevalue As DateTime
        If Not DateTime.TryParse(textEditEncoderInput.Text, adatetimevalue) Then
            textEditEncoderInput.SelectAll()
            textEditEncoderInput.ErrorText =
                StringDecoder.GetString(705277251)
            Return
        End If

        ' The selected item's encoding, together with the shared time zone, decides which entries
        ' EntryBuilder produces.
        Dim astoragetype As EncodingInfo = comboBoxEncoderFormat.SelectedItem
        Dim aencoder As New EntryBuilder(_timeZone, astoragetype)
        aencoder.Encode(adatetimevalue)
        gridControlEncoder.DataSource = aencoder.GetEntries()
    End Sub

    ''' <summary>
    ''' The changes are wrapped in BeginUpdate and EndUpdate so the grid redraws once. Cells are
    ''' read-only, copied rows leave out column headers, and the first row starts selected.
    ''' </summary>
    Private Sub ConfigureDecoderGrid()
        gridControlDecoder.BeginUpdate()

        gridViewDecoder.RowHeight = 22
        gridViewDecoder.ColumnPanelRowHeight = 25
        gridViewDecoder.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        gridViewDecoder.OptionsBehavior.Editable = False
        gridViewDecoder.OptionsFilter.DefaultFilterEditorView = DevExpress.XtraEditors.FilterEditorViewMode.VisualAndText
        ' This column sorts and groups by another field, and its filter follows that sort field as
        ' well.
        gridViewDecoder.Columns.ColumnByName(StringDecoder.GetString(705278825)).FieldNameSortGroup = StringDecoder.GetString(705279390)
        gridViewDecoder.Columns.ColumnByName(StringDecoder.GetString(705278825)).OptionsFilter.FilterBySortField = DevExpress.Utils.DefaultBoolean.True

        gridViewDecoder.OptionsView.FilterCriteriaDisplayStyle = DevExpress.XtraEditors.FilterCriteriaDisplayStyle.Text
        gridViewDecoder.OptionsClipboard.CopyColumnHeaders = DevExpress.Utils.DefaultBoolean.False
        gridViewDecoder.SelectRow(0)

        gridControlDecoder.EndUpdate()
    End Sub
    Private Sub ConfigureEncoderGrid()
        gridControlEncoder.BeginUpdate()

        gridViewEncoder.RowHeight = 22
        gridViewEncoder.ColumnPanelRowHeight = 25

        gridViewEncoder.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        gridViewEncoder.OptionsBehavior.Editable = False
        gridViewEncoder.OptionsFilter.DefaultFilterEditorView = DevExpress.XtraEditors.FilterEditorViewMode.VisualAndText

        gridViewEncoder.OptionsClipboard.CopyColumnHeaders = DevExpress.Utils.DefaultBoolean.False
        gridViewEncoder.OptionsView.FilterCriteriaDisplayStyle = DevExpress.XtraEditors.FilterCriteriaDisplayStyle.Text
        gridViewEncoder.SelectRow(0)

        gridControlEncoder.EndUpdate()
    End Sub

    ''' <summary>
    ''' Item order matters here, because each format combo's SelectedIndex is restored from a stored
    ''' integer. Reordering the Add calls would change which format a saved index selects.
    ''' </summary>
    Private Sub InitializeControls()
        _timeZone = New TimeConverter(Patterns.SingletonBase(Of AppSettings).Instance.GetTimeZoneId())

        labelDecoderTimeZone.Text = _timeZone.GetTimeZoneName()
        labelEncoderTimeZone.Text = _timeZone.GetTimeZoneName()

        ' Storage Type
        comboBoxDecoderFormat.Properties.Items.Clear()

        ' Positions are Numeric 0, HexLittleEndian 1, HexBigEndian 2 and Text 3, so a stored index
        ' of 2 selects big-endian hex.
        comboBoxDecoderFormat.Properties.Items.Add(New EncodingInfo(StringDecoder.GetString(705277288), TimestampFormat.Numeric))
        comboBoxDecoderFormat.Properties.Items.Add(New EncodingInfo(StringDecoder.GetString(705277206), TimestampFormat.HexLittleEndian))
        comboBoxDecoderFormat.Properties.Items.Add(New EncodingInfo(StringDecoder.GetString(705277240), TimestampFormat.HexBigEndian))
        comboBoxDecoderFormat.Properties.Items.Add(New EncodingInfo(StringDecoder.GetString(705277655), TimestampFormat.Text))

        comboBoxDecoderFormat.SelectedIndex = Patterns.SingletonBase(Of AppSettings).Instance.GetDecoderFormatIndex()
        ' Storage Type
        comboBoxEncoderFormat.Properties.Items.Clear()

        ' This list must keep the decoder list's order, since its stored index is read the same
        ' way.
        comboBoxEncoderFormat.Properties.Items.Add(New EncodingInfo(StringDecoder.GetString(705277288), TimestampFormat.Numeric))
        comboBoxEncoderFormat.Properties.Items.Add(New EncodingInfo(StringDecoder.GetString(705277206), TimestampFormat.HexLittleEndian))
        comboBoxEncoderFormat.Properties.Items.Add(New EncodingInfo(StringDecoder.GetString(705277240), TimestampFormat.HexBigEndian))
        comboBoxEncoderFormat.Properties.Items.Add(New EncodingInfo(StringDecoder.GetString(705277655), TimestampFormat.Text))

        comboBoxEncoderFormat.SelectedIndex = Patterns.SingletonBase(Of AppSettings).Instance.GetEncoderFormatIndex()

        '' Patterns
        comboBoxPattern.Properties.Items.Clear()
        ' The list is filled first and the stored pattern is then assigned as the text, so the
        ' saved choice is shown on startup.
        For Each apattern As String In DateTimePatterns.GetAllDateTimePatterns
            comboBoxPattern.Properties.Items.Add(apattern)
        Next
        comboBoxPattern.Text = Patterns.SingletonBase(Of AppSettings).Instance.GetDatePattern()

        '' Prefixes
        comboBoxPrefix.Properties.Items.Clear()
        ' Nine keyed prefix options are added, and the stored date format is then assigned as the
        ' combo's text.
        comboBoxPrefix.Properties.Items.Add(StringDecoder.GetString(705277634))
        comboBoxPrefix.Properties.Items.Add(StringDecoder.GetString(705277687))
        comboBoxPrefix.Properties.Items.Add(StringDecoder.GetString(705277588))
        comboBoxPrefix.Properties.Items.Add(StringDecoder.GetString(705277622))
        comboBoxPrefix.Properties.Items.Add(StringDecoder.GetString(705277533))
        comboBoxPrefix.Properties.Items.Add(StringDecoder.GetString(705277541))
        comboBoxPrefix.Properties.Items.Add(StringDecoder.GetString(705277454))
        comboBoxPrefix.Properties.Items.Add(StringDecoder.GetString(705277912))
        comboBoxPrefix.Properties.Items.Add(StringDecoder.GetString(705277923))
        comboBoxPrefix.Text = Patterns.SingletonBase(Of AppSettings).Instance.GetDateFormat()

        ' Turns off the options command and quick customization of the toolbar.
        barItemOptions.Enabled = False
        barTools.OptionsBar.AllowQuickCustomization = False
    End Sub

    ''' <summary>
    ''' Copies the pattern, the prefix text and both format indices into the AppSettings singleton.
    ''' The indices are read back positionally by InitializeControls.
    ''' </summary>
    Private Sub SaveSettings()
        Patterns.SingletonBase(Of AppSettings).Instance.SetDatePattern(comboBoxPattern.Text)
        Patterns.SingletonBase(Of AppSettings).Instance.SetDecoderFormatIndex(comboBoxDecoderFormat.SelectedIndex)
        Patterns.SingletonBase(Of AppSettings).Instance.SetDateFormat(comboBoxPrefix.Text)
        Patterns.SingletonBase(Of AppSettings).Instance.SetEncoderFormatIndex(comboBoxEncoderFormat.SelectedIndex)
    End Sub
End Class
