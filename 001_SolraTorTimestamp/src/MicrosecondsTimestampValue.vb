''' <summary>
''' <para>Represent a (DateTime) value into/out-of a <c>Long</c> number.</para>
''' <para>Values are 64bit numbers representing microseconds from UTC epoch 01/01/1970.</para>
''' </summary>
Friend NotInheritable Class MicrosecondsTimestampValue
	Implements IRecordEntry

	Private _payload As Object
	Private _status As ParseStatus
	Private _info As ValueKind
	''' <summary>
	''' Set by OnDecode on success or by SetMoment; Record does not change it.
	''' </summary>
	Private _moment As DateTime

	Public Sub New()
		SetInfo(ValueKind.MicrosecondsTimestamp)
	End Sub

	Public Function GetPayload() As Object Implements IRecordEntry.GetPayload
		Return _payload
	End Function

	Public Sub SetPayload(ByVal value As Object) Implements IRecordEntry.SetPayload
		_payload = value
	End Sub

	Public Function GetStatus() As ParseStatus Implements IRecordEntry.GetStatus
		Return _status
	End Function

	Public Sub SetStatus(ByVal value As ParseStatus) Implements IRecordEntry.SetStatus
		_status = value
	End Sub

	Public Function GetInfo() As ValueKind Implements IRecordEntry.GetInfo
		Return _info
	End Function

	Public Sub SetInfo(ByVal value As ValueKind) Implements IRecordEntry.SetInfo
		_info = value
	End Sub

	Public Function GetMoment() As DateTime Implements IRecordEntry.GetMoment
		Return _moment
	End Function

	Public Sub SetMoment(ByVal value As DateTime) Implements IRecordEntry.SetMoment
		_moment = value
	End Sub

	Public Sub Decode(ByVal value As Object) Implements IRecordEntry.SetValue
		' CLng runs before OnDecode's Try, so a value that cannot convert to Long throws to the
		' caller instead of setting Invalid.
		OnDecode(CLng(value))
	End Sub

	Public Sub Record(ByVal value As DateTime, ByVal zone As TimeZoneWrapper) Implements IRecordEntry.Record
		' The payload is stored even when encoding fails, in which case it is 0 and the status is
		' Invalid.
		SetPayload(OnEncode(value, zone))
	End Sub

	''' <summary>
	''' The DateTime representing the number of microseconds from UTC epoch 01/01/1970
	''' </summary>
	Private Sub OnDecode(ByVal value As Long)
		Dim ticks As Long
		Dim epoch As DateTime = New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)

		Try
			' One microsecond is ten 100-nanosecond ticks, so 1,500,000 becomes 15,000,000 ticks,
			' i.e. 1.5 seconds after the epoch; with integer overflow checks, a product past Long
			' range throws and lands in the Catch.
			ticks = value * 10L
			' AddTicks throws when the result falls outside DateTime's range, which also yields
			' Invalid and leaves _moment unchanged.
			_moment = epoch.AddTicks(ticks)
			_status = ParseStatus.Valid
		Catch
			_status = ParseStatus.Invalid
		End Try
	End Sub

	''' <summary>
	''' The number of microseconds from UTC epoch 01/01/1970 representing the DateTime specified.
	''' </summary>
	Private Function OnEncode(ByVal value As DateTime, ByVal zone As TimeZoneWrapper) As Long
		Dim encoded As Long
		Dim temp As TimeSpan
		Dim epoch As DateTime = New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)

		Try
			' DateTime subtraction ignores Kind, so the value must already be UTC before the epoch
			' is subtracted; a Nothing zone throws here and is caught.
			value = zone.ConvertToUtc(value)
			temp = value - epoch
			' Integer division truncates toward zero, dropping sub-microsecond ticks: 15,000,007
			' ticks give 1,500,000, and -15 ticks give -1.
			encoded = temp.Ticks \ 10L

			_status = ParseStatus.Valid
		Catch
			_status = ParseStatus.Invalid
		End Try

		Return encoded
	End Function

End Class
