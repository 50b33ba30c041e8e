Friend NotInheritable Class ValueCounter

	' The leap seconds since 1980 (1981-07-01 ... 2017-01-01), each as the GPS second at which it is
	' inserted, in order.
	''' <summary>
	''' This must be assigned before either method is called.
	''' </summary>
	Public Shared _values As Double() = {46828800, 78364801, 109900802, 173059203, 252028804, 315187205, 346723206, 393984007, 425520008, 457056009, 504489610, 551750411, 599184012, 820108813, 914803214, 1025136015, 1119744016, 1167264017}

	''' <summary>
	''' In Shifted mode, for values 10, 20, 30 the thresholds become 10, 19, 28, so 19 counts 2,
	''' while Normal counts 1.
	''' </summary>
	Public Shared Function CountMatches(value As Double, mode As RoundMode) As Integer
		Dim count As Integer = 0

		For i As Integer = 0 To _values.Count() - 1
			If mode = RoundMode.Shifted Then
				If value >= _values(i) - i Then
					count += 1
				End If
			ElseIf mode = RoundMode.Normal AndAlso value >= _values(i) Then
				count += 1
			End If
		Next

		Return count
	End Function

	Friend Shared Function Contains(value As Double) As Boolean
		For Each v As Double In _values
			If v = value Then Return True
		Next

		Return False
	End Function
End Class
