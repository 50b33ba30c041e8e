Imports System.IO
Imports Google.Protobuf
Imports Google.Protobuf.Reflection

''' <summary>
''' protobuf message with a sample (field 1, a nested SampleMessage) and a sequence (field 2, int64).
''' Fields missing from the input stay Nothing.
''' </summary>
Friend NotInheritable Class PayloadMessage
	Implements IMessage(Of PayloadMessage)

	Private Shared ReadOnly _parser As New MessageParser(Of PayloadMessage)(Function() New PayloadMessage())
	Private _payload As SampleMessage
	Private _sequence As Long?

	Public Function GetPayload() As SampleMessage
		Return _payload
	End Function

	Public Function GetSequence() As Long?
		Return _sequence
	End Function

	Public Shared Function GetParser() As MessageParser(Of PayloadMessage)
		Return _parser
	End Function

	Public ReadOnly Property Descriptor As MessageDescriptor Implements IMessage.Descriptor
		Get
			Return Nothing
		End Get
	End Property

	Public Sub MergeFrom(input As CodedInputStream) Implements IMessage.MergeFrom
		Dim tag As UInt32 = input.ReadTag()
		Do While tag <> 0
			Select Case WireFormat.GetTagFieldNumber(tag)
				Case 1
					_payload = SampleMessage.GetParser().ParseFrom(input.ReadBytes())
				Case 2
					_sequence = input.ReadInt64()
				Case Else
					Throw New InvalidDataException(StringTable.GetString(1150578995))
			End Select
			tag = input.ReadTag()
		Loop
	End Sub

	Public Sub MergeFrom(message As PayloadMessage) Implements IMessage(Of PayloadMessage).MergeFrom
	End Sub

	Public Sub WriteTo(output As CodedOutputStream) Implements IMessage.WriteTo
	End Sub

	Public Function CalculateSize() As Integer Implements IMessage.CalculateSize
	End Function

	Public Overloads Function Equals(other As PayloadMessage) As Boolean Implements IEquatable(Of PayloadMessage).Equals
	End Function

	Public Function Clone() As PayloadMessage Implements IDeepCloneable(Of PayloadMessage).Clone
	End Function
End Class
