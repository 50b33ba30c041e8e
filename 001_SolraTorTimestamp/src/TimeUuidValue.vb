' Renders a record's Int64 payload as hex text for display under the name "Time UUID". The payload
' is split into 32-bit halves, each half is byte-swapped, and the two are joined with a dash.
Imports RENLAVO.Utilities.Converters

Friend NotInheritable Class TimeUuidValue
	Implements IEntryWriter

	Private ReadOnly _displayName As String = String.Empty
	Private _value As String = String.Empty


	Public Sub New()
		_displayName = "Time UUID"
	End Sub

	Public ReadOnly Property DisplayName() As String Implements IEncoderEntry.DisplayName
		Get
			Return _displayName
		End Get
	End Property

	Public ReadOnly Property Value() As String Implements IEncoderEntry.Value
		Get
			Return _value
		End Get
	End Property

	Public ReadOnly Property Format() As EntryFormat Implements IEncoderEntry.Format
		Get
			Return EntryFormat.Text
		End Get
	End Property

	Public Sub WriteTo(entry As IRecordEntry) Implements IEntryWriter.WriteTo
		' An Empty record leaves Value as the text from the last successful write, or empty if
		' there was none.
		If entry.GetStatus() = ParseStatus.Empty Then Return

		Dim bytes As Int64Converter
		bytes.Int64 = CLng(entry.GetPayload())

		Dim h As UInt32 = RENLAVO.Utilities.BitConverter.SwapEndian(bytes.UInt32High)
		Dim l As UInt32 = RENLAVO.Utilities.BitConverter.SwapEndian(bytes.UInt32Low)

		' X4 only sets a minimum width, so each half prints as 4 to 8 hex digits. For example,
		' 0x12 prints as "0012".
		_value = String.Format("{0:X4}-{1:X4}", h, l)
	End Sub

End Class
