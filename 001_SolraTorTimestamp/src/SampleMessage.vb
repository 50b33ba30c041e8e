' Reads a three-field protobuf message from a CodedInputStream into nullable properties, so
' Nothing means a field never arrived. The shared parser creates a fresh instance for each parse,
' and MergeFrom fills it through ReadFields. Fields absent from the input keep whatever value the
' message already held.
Imports System.IO
Imports Google.Protobuf
Imports Google.Protobuf.Reflection

''' <summary>
''' protobuf message with a timestamp (field 1), a sequence (field 2) and flags (field 3)
''' </summary>
Partial Friend NotInheritable Class SampleMessage
	Implements IMessage(Of SampleMessage)

	Private _timestamp As Long?
	Private _sequence As UInteger?
	Private _flags As UInteger?

	''' <summary>
	''' The factory lambda yields a new, empty message for every parse, so parses never share field
	''' values.
	''' </summary>
	Private Shared ReadOnly _parser As New MessageParser(Of SampleMessage)(Function() New SampleMessage())

	''' <summary>
	''' Field 1
	''' </summary>
	Public Property Timestamp As Long?
		Get
			Return _timestamp
		End Get
		Set(ByVal value As Long?)
			_timestamp = value
		End Set
	End Property

	''' <summary>
	''' Field 2
	''' </summary>
	Public Property Sequence As UInteger?
		Get
			Return _sequence
		End Get
		Set(ByVal value As UInteger?)
			_sequence = value
		End Set
	End Property

	''' <summary>
	''' Field 3
	''' </summary>
	Public Property Flags As UInteger?
		Get
			Return _flags
		End Get
		Set(ByVal value As UInteger?)
			_flags = value
		End Set
	End Property

	Public ReadOnly Property Descriptor As MessageDescriptor Implements IMessage.Descriptor
		Get
			Return Nothing
		End Get
	End Property

	Public Shared Function GetParser() As MessageParser(Of SampleMessage)
		Return _parser
	End Function

	Public Sub MergeFrom(ByVal input As CodedInputStream) Implements IMessage.MergeFrom
		ReadFields(input)
	End Sub

	Private Sub ReadFields(ByVal input As CodedInputStream)
		Dim tag As UInteger = input.ReadTag()
		' ReadTag returns 0 at the end of input, which is the only way this loop ends without an
		' exception.
		While tag <> 0
			WireFormat.GetTagWireType(tag)
			' A tag packs the field number and wire type as (field << 3) | type, so tag 21 is
			' field 2 with type 5 (fixed32).
			Select Case WireFormat.GetTagFieldNumber(tag)
				Case 1
					' Field 1 is read as a varint; a field that appears twice overwrites the
					' earlier value, so the last occurrence wins.
					Timestamp = input.ReadInt64()
				Case 2
					Sequence = input.ReadFixed32()
				Case 3
					Flags = input.ReadFixed32()
				Case Else
					' Any field number other than 1 to 3 aborts the whole parse with an exception
					' instead of being passed over.
					Throw New InvalidDataException(StringTable.GetString(1150578995))
			End Select
			tag = input.ReadTag()
		End While
	End Sub

End Class
