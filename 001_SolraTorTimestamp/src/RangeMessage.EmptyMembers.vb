Imports Google.Protobuf

' The IMessage(Of RangeMessage) members beside the reading half in RangeMessage.vb; nothing here is called.
Partial Friend NotInheritable Class RangeMessage

	Public Sub MergeFrom(message As RangeMessage) Implements IMessage(Of RangeMessage).MergeFrom
	End Sub

	Public Sub WriteTo(output As CodedOutputStream) Implements IMessage.WriteTo
	End Sub

	Public Function CalculateSize() As Integer Implements IMessage.CalculateSize
	End Function

	Public Overloads Function Equals(other As RangeMessage) As Boolean Implements IEquatable(Of RangeMessage).Equals
	End Function

	Public Function Clone() As RangeMessage Implements IDeepCloneable(Of RangeMessage).Clone
	End Function
End Class
