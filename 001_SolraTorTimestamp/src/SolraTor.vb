' Converts between raw values and timestamps on two tabs and moves the results to the clipboard.
' On the decode side, a value typed as numeric, little- or big-endian hex, or text is validated,
' parsed by RawValueSource and expanded by TimestampDecoder into entries bound to the first grid.
' On the encode side, a date string is parsed and EntryBuilder produces the entries for the second
' grid. LoadOptions fills the combos from the AppSettings singleton and creates _timeZone, so it
' must run before either click handler. SaveOptions writes the combos back at the start of each
' conversion.
Imports System.Globalization
Imports System.Text
Imports RENLAVO.Utilities
Imports RENLAVO.Utilities.Extensions
Imports RENLAVO.Utilities.Patterns
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid

Partial Friend NotInheritable Class MainForm
	Inherits XtraForm

#Region "Private Subs"
	''' <summary>
	''' The decode button stays disabled while the input is empty, so a conversion never starts
	''' without text.
	''' </summary>
	Private Sub OnInputTextChanged(sender As Object, e As EventArgs) Handles ValueTextEdit.TextChanged
		' Each edit clears the error that a failed decode left, so the message never outlives the
		' text it described.
		GetValueTextEdit().ErrorText = String.Empty

		' Only a zero-length string disables the button; whitespace-only text still enables it and
		' reaches the validator.
		If String.IsNullOrEmpty(GetValueTextEdit().Text) Then
			GetDecodeButton().Enabled = False
			Return
		End If

		GetDecodeButton().Enabled = True
	End Sub
	Private Sub OnInputKeyPress(sender As Object, e As KeyPressEventArgs) Handles ValueTextEdit.KeyPress
		' Control characters such as backspace and Ctrl+V pass through unfiltered, so editing and
		' pasting work in every format; pasted text is checked only by the validator at decode
		' time.
		If Not Char.IsControl(e.KeyChar) Then
			' The format is read again on every key, so changing the type combo changes the filter
			' for the very next key.
			_inputFormat = CType(GetTypeCombo().SelectedItem, NameTargetPair)

			Select Case _inputFormat.GetTarget()
				Case EntryFormat.Text
					' alles möglich bei Text
				Case EntryFormat.Numeric
					' Setting Handled discards the key; digits, signs, the current UI culture's
					' decimal separator and exponent letters remain, so "-1.5E9" can be typed
					' under an English culture.
					If Char.IsNumber(e.KeyChar) OrElse e.KeyChar = "-"c OrElse e.KeyChar = "+"c OrElse e.KeyChar = CultureInfo.CurrentUICulture.NumberFormat.NumberDecimalSeparator OrElse e.KeyChar = "E"c OrElse e.KeyChar = "e"c Then
					Else
						e.Handled = True
					End If
				' Only keys accepted by IsHexDigit get through, so no spaces or prefix can be
				' typed between the hex digits.
				Case EntryFormat.HexLittleEndian, EntryFormat.HexBigEndian
					If e.KeyChar.IsHexDigit Then
					Else
						e.Handled = True
					End If
				' A format not listed above blocks every printable key.
				Case Else
					e.Handled = True
			End Select
		End If
	End Sub
	''' <summary>
	''' This mirrors OnInputTextChanged for the encode tab and clears its error the same way.
	''' </summary>
	Private Sub OnHexInputTextChanged(sender As Object, e As EventArgs) Handles EncoderDateEdit.TextChanged
		GetEncoderDateEdit().ErrorText = String.Empty

		If String.IsNullOrEmpty(GetEncoderDateEdit().Text) Then
			GetEncodeButton().Enabled = False
			Return
		End If

		GetEncodeButton().Enabled = True
	End Sub
	Private Sub CopyDecoderEntries()
		' A DataSource that is Nothing casts to Nothing and is caught below; the list must be a
		' BindingList(Of IDecoderEntry) or the cast throws.
		Dim ee As ComponentModel.BindingList(Of IDecoderEntry) = CType(GetGridControl().DataSource, ComponentModel.BindingList(Of IDecoderEntry))

		Dim sb As New StringBuilder()

		If ee Is Nothing Then Return
		If ee.Count <= 0 Then Return

		' The result is tab-separated so it pastes as columns; the header line holds the resource
		' label, the selected format and the raw input, followed by one
		' "DisplayName<tab>FormattedValue" line per entry.
		sb.Append(My.Resources.EncoderAspects_Header).Append(ControlChars.Tab).Append(GetTypeCombo().EditValue.ToString()).Append(ControlChars.Tab).AppendLine(GetValueTextEdit().Text)


		For Each e In ee
			sb.Append(e.DisplayName).Append(ControlChars.Tab).AppendLine(e.FormattedValue)
		Next

		' The header line guarantees non-empty text here.
		Clipboard.SetText(sb.ToString())
	End Sub

	Private Sub CopyEncoderEntries()
		Dim ee As ComponentModel.BindingList(Of IEncoderEntry) = CType(GetDetailGrid().DataSource, ComponentModel.BindingList(Of IEncoderEntry))

		Dim sb As New StringBuilder()

		If ee Is Nothing Then Return
		If ee.Count <= 0 Then Return

		' Unlike the decoder copy, this header has no format column, and each row uses Value
		' rather than FormattedValue.
		sb.Append(My.Resources.EncoderDecoded_Header).Append(ControlChars.Tab).AppendLine(GetEncoderDateEdit().Text)


		For Each e In ee
			sb.Append(e.DisplayName).Append(ControlChars.Tab).AppendLine(e.Value)
		Next

		Clipboard.SetText(sb.ToString())
	End Sub
#End Region

#Region "Events Decode"
	Private Sub CopyFocusedDecoderValue()
		' The focused cell of the decoder grid is copied; an empty value is skipped, and any
		' clipboard failure is silently ignored by the empty Catch.
		If GetGridView().GetFocusedValue() Is Nothing Then Exit Sub

		Try
			Dim value As String = GetGridView().GetFocusedValue()

			If String.IsNullOrEmpty(value) Then
			Else
				Clipboard.Clear()
				Clipboard.SetText(value)
			End If
		Catch
		End Try
	End Sub
#End Region

#Region "Events Encode"
	Private Sub CopyFocusedEncoderValue()
		' This works the same as CopyFocusedDecoderValue, against the encoder grid.
		If GetDetailGridView().GetFocusedValue() Is Nothing Then Exit Sub

		Try
			Dim value As String = GetDetailGridView().GetFocusedValue()

			If String.IsNullOrEmpty(value) Then
			Else
				Clipboard.Clear()
				Clipboard.SetText(value)
			End If
		Catch
		End Try
	End Sub
#End Region

#Region "Events General"
	Private Sub CopyActiveGrid()
		Try
			' The grid is chosen by comparing page names; any other page copies nothing.
			Dim focusedTab As String = GetTabPane().SelectedPage.Name

			Select Case focusedTab
				Case ListPage.Name
					' Column headers are left out because ConfigureDecoderGrid turns
					' CopyColumnHeaders off.
					GetGridView().CopyToClipboard()
				Case DetailPage.Name
					GetDetailGridView().CopyToClipboard()
			End Select

		Catch ex As Exception

			Exit Sub
		End Try
	End Sub
#End Region

#Region "Public Subs"
	Private Sub OnConvertClicked() Handles DecodeButton.Click
		' Saving first persists the combo selections even when validation fails below.
		SaveOptions()

		_inputFormat = CType(GetTypeCombo().SelectedItem, NameTargetPair)

		Dim validator = New InputValidator(_inputFormat.GetTarget())

		If Not validator.TryValidate(GetValueTextEdit().Text) Then
			' On failure the normalized text replaces the input and is selected, so the next typed
			' key overwrites it.
			GetValueTextEdit().Text = validator.GetNormalizedInput()
			GetValueTextEdit().SelectAll()
			GetValueTextEdit().ErrorText = validator.GetErrorMessage()
			Return
		End If

		GetValueTextEdit().Text = validator.GetNormalizedInput()

		Dim decoded As New RawValueSource(validator)
		' A failed parse only flags the error; execution continues and the grid still receives the
		' decoder's entries.
		If decoded.ParseEntryValue() Is Nothing Then
			GetValueTextEdit().SelectAll()
			GetValueTextEdit().ErrorText = My.Resources.ValueWithError
		End If

		' GetDatePattern returns the pattern combo text that SaveOptions just stored.
		Dim decoder = New TimestampDecoder(_timeZone, SingletonBase(Of AppSettings).Instance.GetDatePattern())

		' A new decoder is built on each click, so the grid shows only the latest value's entries.
		decoder.AddValue(decoded)

		GetGridControl().DataSource = decoder.GetEntries()

	End Sub
	Private Sub OnParseDateClicked()
		SaveOptions()

		GetEncoderDateEdit().Text = GetEncoderDateEdit().Text.Trim()
		Dim d As DateTime

		' TryParse uses the current culture, not the locale combo: "03/04/2020" is 4 March under
		' en-US but 3 April under de-DE.
		If Not DateTime.TryParse(GetEncoderDateEdit().Text, d) Then
			GetEncoderDateEdit().SelectAll()
			GetEncoderDateEdit().ErrorText = My.Resources.ValueWithError
			Return
		End If

		Dim target As NameTargetPair = CType(GetEncoderFormatCombo().SelectedItem, NameTargetPair)

		' The encoder gets the same time zone as the decoder, plus the selected format pair.
		Dim encoder As New EntryBuilder(_timeZone, target)

		encoder.AddTimestamp(d)

		GetDetailGrid().DataSource = encoder.GetEntries()
	End Sub
	Private Sub LoadOptions()
		' _timeZone must exist before any convert or parse click, because both pass it on.
		_timeZone = New TimeZoneWrapper(SingletonBase(Of AppSettings).Instance.GetTimeZoneId())

		GetNameTextEdit().Text = _timeZone.GetDisplayName()
		GetNameEdit().Text = _timeZone.GetDisplayName()

		'Datentyp
		GetTypeCombo().Properties.Items.Clear()

		' Indices are stored in place of items, so this order must match the encoder format combo
		' and stay stable, or a saved index selects another format.
		GetTypeCombo().Properties.Items.Add(New NameTargetPair(My.Resources.DataType_Numeric, EntryFormat.Numeric))
		GetTypeCombo().Properties.Items.Add(New NameTargetPair(My.Resources.DataType_Little_Endian, EntryFormat.HexLittleEndian))
		GetTypeCombo().Properties.Items.Add(New NameTargetPair(My.Resources.DataType_Big_Endian, EntryFormat.HexBigEndian))
		GetTypeCombo().Properties.Items.Add(New NameTargetPair(My.Resources.DataType_Text, EntryFormat.Text))

		' The saved index is applied only after the four items exist, since it indexes this list.
		GetTypeCombo().SelectedIndex = SingletonBase(Of AppSettings).Instance.GetDecoderFormatIndex()


		GetEncoderFormatCombo().Properties.Items.Clear()

		GetEncoderFormatCombo().Properties.Items.Add(New NameTargetPair(My.Resources.DataType_Numeric, EntryFormat.Numeric))
		GetEncoderFormatCombo().Properties.Items.Add(New NameTargetPair(My.Resources.DataType_Little_Endian, EntryFormat.HexLittleEndian))
		GetEncoderFormatCombo().Properties.Items.Add(New NameTargetPair(My.Resources.DataType_Big_Endian, EntryFormat.HexBigEndian))
		GetEncoderFormatCombo().Properties.Items.Add(New NameTargetPair(My.Resources.DataType_Text, EntryFormat.Text))
		GetEncoderFormatCombo().SelectedIndex = SingletonBase(Of AppSettings).Instance.GetEncoderFormatIndex()

		'ComboBox Datetime Pattern
		GetPatternComboBox().Properties.Items.Clear()

		Dim allPatterns As String() = DateTimePatterns.GetAllDateTimePatterns()

		For Each pattern In allPatterns
			GetPatternComboBox().Properties.Items.Add(pattern)
		Next

		' The pattern is restored by text, not index, so it matches an item only through its exact
		' string.
		GetPatternComboBox().Text = SingletonBase(Of AppSettings).Instance.GetDatePattern()

		'Locale
		GetDateFormatCombo().Properties.Items.Clear()

		GetDateFormatCombo().Properties.Items.Add(My.Resources.CultureInfoDisplayName_Arabic_Libyan)
		GetDateFormatCombo().Properties.Items.Add(My.Resources.CultureInfoDisplayName_Portuguese_Portugal)
		GetDateFormatCombo().Properties.Items.Add(My.Resources.CultureInfoDisplayName_Spanish_Spain)
		GetDateFormatCombo().Properties.Items.Add(My.Resources.CultureInfoDisplayName_French_France)
		GetDateFormatCombo().Properties.Items.Add(My.Resources.CultureInfoDisplayName_English_UnitedKingdom)
		GetDateFormatCombo().Properties.Items.Add(My.Resources.CultureInfoDisplayName_English_UnitedStates)
		GetDateFormatCombo().Properties.Items.Add(My.Resources.CultureInfoDisplayName_German_Italy)
		GetDateFormatCombo().Properties.Items.Add(My.Resources.CultureInfoDisplayName_German_Germany)
		GetDateFormatCombo().Properties.Items.Add(My.Resources.CultureInfoDisplayName_Czech_CzechRepublic)

		' The locale is saved as resource display text, so it matches an item only while those
		' resource strings stay the same.
		GetDateFormatCombo().Text = SingletonBase(Of AppSettings).Instance.GetDateFormat()
		GetCurrentDateItem().Enabled = False
		GetNavBar().OptionsBar.AllowQuickCustomization = False
	End Sub

	''' <summary>
	''' This mirrors LoadOptions: DatePattern holds the pattern, DecoderFormatIndex the type index,
	''' DateFormat the locale text and EncoderFormatIndex the encoder combo's index.
	''' </summary>
	Private Sub SaveOptions()
		' Both click handlers call this first, so every conversion attempt persists the current
		' choices.
		SingletonBase(Of AppSettings).Instance.SetDatePattern(GetPatternComboBox().Text)
		SingletonBase(Of AppSettings).Instance.SetDecoderFormatIndex(GetTypeCombo().SelectedIndex)
		SingletonBase(Of AppSettings).Instance.SetDateFormat(GetDateFormatCombo().Text)
		SingletonBase(Of AppSettings).Instance.SetEncoderFormatIndex(GetEncoderFormatCombo().SelectedIndex)
	End Sub

	Private Sub ConfigureDecoderGrid()
		' BeginUpdate and EndUpdate batch these settings into one layout pass.
		GetGridControl().BeginUpdate()
		GetGridView().RowHeight = 22
		GetGridView().ColumnPanelRowHeight = 25
		GetGridView().FocusRectStyle = DrawFocusRectStyle.CellFocus

		GetGridView().OptionsBehavior.Editable = False

		GetGridView().OptionsFilter.DefaultFilterEditorView = FilterEditorViewMode.VisualAndText

		' The Category column may be absent; when present, sorting, grouping and filtering on it
		' all go through the Description field.
		If GetGridView().Columns.ColumnByName("Category") IsNot Nothing Then
			GetGridView().Columns.ColumnByName("Category").FieldNameSortGroup = "Description"
			GetGridView().Columns.ColumnByName("Category").OptionsFilter.FilterBySortField = DefaultBoolean.True
		End If

		GetGridView().OptionsView.FilterCriteriaDisplayStyle = DevExpress.XtraEditors.FilterCriteriaDisplayStyle.Text

		' CopyActiveGrid therefore copies rows without a header line.
		GetGridView().OptionsClipboard.CopyColumnHeaders = DefaultBoolean.False

		' The first row is selected so a focused cell exists for the copy commands; with no rows
		' this selects nothing.
		GetGridView().SelectRow(0)
		GetGridControl().EndUpdate()
	End Sub

	''' <summary>
	''' This matches ConfigureDecoderGrid except for the Category column handling.
	''' </summary>
	Private Sub ConfigureEncoderGrid()
		GetDetailGrid().BeginUpdate()
		GetDetailGridView().RowHeight = 22
		GetDetailGridView().ColumnPanelRowHeight = 25
		GetDetailGridView().FocusRectStyle = DrawFocusRectStyle.CellFocus

		GetDetailGridView().OptionsBehavior.Editable = False

		GetDetailGridView().OptionsFilter.DefaultFilterEditorView = FilterEditorViewMode.VisualAndText
		GetDetailGridView().OptionsClipboard.CopyColumnHeaders = DefaultBoolean.False

		GetDetailGridView().OptionsView.FilterCriteriaDisplayStyle = DevExpress.XtraEditors.FilterCriteriaDisplayStyle.Text

		GetDetailGridView().SelectRow(0)
		GetDetailGrid().EndUpdate()
	End Sub
#End Region

End Class
