''' <summary>
''' Every field is nullable, and Nothing means the field has not appeared in any merged message.
''' </summary>
Public NotInheritable Class TimestampRecord
	Implements ITimeSource

	Private _seconds As Long?
	Private _descriptor As TimeDescriptor
	Private _offset As Long?
	Private _length As Long?
	Private _padding As Long?
	Private _timestamp As Long?
	Private _sequence As Long?
	Private _sampleSequence As UInteger?
	Private _flags As UInteger?
	Private _start As Long?
	Private _end As Long?

	Public Function GetSeconds() As Long? Implements ITimeSource.GetSeconds
		Return _seconds
	End Function

	Public Sub SetSeconds(value As Long?) Implements ITimeSource.SetSeconds
		_seconds = value
	End Sub

	Public Function GetDescriptor() As TimeDescriptor Implements ITimeSource.GetDescriptor
		Return _descriptor
	End Function

	Public Sub SetDescriptor(value As TimeDescriptor) Implements ITimeSource.SetDescriptor
		_descriptor = value
	End Sub

	Public Function GetOffset() As Long? Implements ITimeSource.GetOffset
		Return _offset
	End Function

	Public Sub SetOffset(value As Long?) Implements ITimeSource.SetOffset
		_offset = value
	End Sub

	Public Function GetLength() As Long? Implements ITimeSource.GetLength
		Return _length
	End Function

	Public Sub SetLength(value As Long?) Implements ITimeSource.SetLength
		_length = value
	End Sub

	Public Function GetPadding() As Long? Implements ITimeSource.GetPadding
		Return _padding
	End Function

	Public Sub SetPadding(value As Long?) Implements ITimeSource.SetPadding
		_padding = value
	End Sub

	Public Function GetTimestamp() As Long?
		Return _timestamp
	End Function

	Public Sub SetTimestamp(value As Long?)
		_timestamp = value
	End Sub

	Public Function GetSequence() As Long?
		Return _sequence
	End Function

	Public Sub SetSequence(value As Long?)
		_sequence = value
	End Sub

	Public Function GetSampleSequence() As UInteger?
		Return _sampleSequence
	End Function

	Public Sub SetSampleSequence(value As UInteger?)
		_sampleSequence = value
	End Sub

	Public Function GetFlags() As UInteger?
		Return _flags
	End Function

	Public Sub SetFlags(value As UInteger?)
		_flags = value
	End Sub

	Public Function GetStart() As Long?
		Return _start
	End Function

	Public Sub SetStart(value As Long?)
		_start = value
	End Sub

	Public Function GetEnd() As Long?
		Return _end
	End Function

	Public Sub SetEnd(value As Long?)
		_end = value
	End Sub

	Public Function TryMerge(bytes As Byte()) As Boolean
		Try
			' Parsing finishes before any field is set, so a malformed buffer returns False and
			' leaves the record unchanged.
			Dim parsedMessage As MetricsMessage = MetricsMessage.GetParser().ParseFrom(bytes)
			ApplyMessage(parsedMessage)
			Return True
		Catch
			Return False
		End Try
	End Function

	Private Sub ApplyMessage(message As MetricsMessage)
		' Only fields present in the message are overwritten, so later merges keep the earlier
		' values of absent fields.
		If message.GetSeconds().HasValue Then SetSeconds(message.GetSeconds())

		' The cast to the enum does not check that the number is a defined member.
		If message.GetDescriptor().HasValue Then SetDescriptor(CType(CInt(message.GetDescriptor().Value), TimeDescriptor))

		If message.GetOffset().HasValue Then SetOffset(message.GetOffset())

		If message.GetLength().HasValue Then SetLength(message.GetLength())

		If message.GetPadding().HasValue Then SetPadding(message.GetPadding())

		If message.GetPayload() IsNot Nothing Then ApplyPayload(message.GetPayload())

		If message.GetRange() IsNot Nothing Then ApplyRange(message.GetRange())
	End Sub

	Private Sub ApplyRange(range As RangeMessage)
		If range.GetStart().HasValue Then SetStart(range.GetStart())

		If range.GetEnd().HasValue Then SetEnd(range.GetEnd())
	End Sub

	Private Sub ApplyPayload(payload As PayloadMessage)
		If payload.GetPayload() IsNot Nothing Then ApplySample(payload.GetPayload())

		If payload.GetSequence().HasValue Then SetSequence(payload.GetSequence())
	End Sub

	Private Sub ApplySample(sample As SampleMessage)
		If sample.Timestamp.HasValue Then SetTimestamp(sample.Timestamp)

		' The sample sequence is kept apart from the payload sequence.
		If sample.Sequence.HasValue Then SetSampleSequence(sample.Sequence)

		If sample.Flags.HasValue Then SetFlags(sample.Flags)
	End Sub
End Class
