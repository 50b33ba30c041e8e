''' <summary>
''' Text entry that shows a record's payload as the two 32-bit halves of a 64-bit value, with its
''' display name and format taken from the string table.
''' </summary>
Friend NotInheritable Class DisplayItem
	Implements IEntryWriter

	Private ReadOnly mDisplayName As String = String.Empty
	Private mValue As String = String.Empty

	Public Sub New()
		mDisplayName = StringTable.GetString(1150567792)
	End Sub

	Public ReadOnly Property DisplayName As String Implements SolraTor.Timestamp.IEncoderEntry.DisplayName
		Get
			Return mDisplayName
		End Get
	End Property

	Public ReadOnly Property Value As String Implements SolraTor.Timestamp.IEncoderEntry.Value
		Get
			Return mValue
		End Get
	End Property

	Public ReadOnly Property Format As EntryFormat Implements SolraTor.Timestamp.IEncoderEntry.Format
		Get
			Return EntryFormat.Text
		End Get
	End Property

	Public Sub WriteTo(ByVal entry As IRecordEntry) Implements IEntryWriter.WriteTo
		Dim converter As RENLAVO.Utilities.Converters.Int64Converter
		' On a KO record the value is left as it was, which is empty until a successful write.
		If entry.GetStatus() <> ParseStatus.KO Then
			' The Int64 is split into its low and high unsigned 32-bit parts, which fill the
			' format's first and second placeholders.
			converter.Int64 = CLng(entry.GetPayload())
			mValue = String.Format(StringTable.GetString(1150567044), converter.UInt32Low, converter.UInt32High)
		End If
	End Sub

End Class
