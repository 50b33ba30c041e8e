Imports Google.Protobuf

' The IMessage(Of SampleMessage) members beside the reading half in SampleMessage.vb; nothing here is called.
Partial Friend NotInheritable Class SampleMessage

	Public Sub MergeFrom(message As SampleMessage) Implements IMessage(Of SampleMessage).MergeFrom
	End Sub

	Public Sub WriteTo(output As CodedOutputStream) Implements IMessage.WriteTo
	End Sub

	Public Function CalculateSize() As Integer Implements IMessage.CalculateSize
	End Function

	Public Overloads Function Equals(other As SampleMessage) As Boolean Implements IEquatable(Of SampleMessage).Equals
	End Function

	Public Function Clone() As SampleMessage Implements IDeepCloneable(Of SampleMessage).Clone
	End Function

End Class
