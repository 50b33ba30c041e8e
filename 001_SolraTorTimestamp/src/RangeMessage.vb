' A protobuf message holding an optional start and end as Int64. The shared parser builds a fresh
' instance and merges into it. MergeFrom reads tag after tag until ReadTag returns 0 at the end of
' input. Field 1 fills the start, field 2 fills the end, and any other field aborts parsing.
Imports System.IO
Imports Google.Protobuf
Imports Google.Protobuf.Reflection

Partial Friend NotInheritable Class RangeMessage
	Implements IMessage(Of RangeMessage)

	Private Shared ReadOnly _parser As New MessageParser(Of RangeMessage)(Function() New RangeMessage())
	Private _start As Long?
	Private _end As Long?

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

	Public ReadOnly Property Descriptor() As MessageDescriptor Implements IMessage.Descriptor
		Get
			Return Nothing
		End Get
	End Property

	Public Shared Function GetParser() As MessageParser(Of RangeMessage)
		Return _parser
	End Function

	Public Sub MergeFrom(input As CodedInputStream) Implements IMessage.MergeFrom
		ReadFrom(input)
	End Sub

	Private Sub ReadFrom(input As CodedInputStream)
		Dim tag As UInt32 = input.ReadTag()
		Do While tag <> 0
			WireFormat.GetTagWireType(tag)
			Select Case WireFormat.GetTagFieldNumber(tag)
				Case 1
					' If a field repeats, the last value read replaces the earlier one.
					SetStart(input.ReadInt64())
				Case 2
					SetEnd(input.ReadInt64())
				Case Else
					' Values already read before an unknown field stay set on the instance when
					' this throws.
					Throw New InvalidDataException("Unexpected field in range message.")
			End Select
			tag = input.ReadTag()
		Loop
	End Sub

End Class
