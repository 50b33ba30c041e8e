''' <summary>Timestamp held as nanoseconds since 1 January 2001 UTC.</summary>
Friend NotInheritable Class TimestampCell : Implements IRecordEntry

	''' <summary>
	''' Holds the nanosecond count produced by Record; Decode fills m_moment and m_status but never
	''' touches this field.
	''' </summary>
	Private m_payload As Object
	Private m_status As ParseStatus
	Private m_info As ValueKind
	Private m_moment As DateTime

	Public Sub New()
		' Every new cell reports NanosecondsSince2001, so the decoder entry's GetInfo branch for
		' BCD data never applies to it.
		Me.SetInfo(ValueKind.NanosecondsSince2001)
	End Sub

	''' <summary>Value.</summary>
	Public Function GetPayload() As Object Implements IRecordEntry.GetPayload
		Return Me.m_payload
	End Function
	Public Sub SetPayload(ByVal value As Object) Implements IRecordEntry.SetPayload
		Me.m_payload = value
	End Sub

	''' <summary>How successful the extraction was.</summary>
	Public Function GetStatus() As ParseStatus Implements IRecordEntry.GetStatus
		Return Me.m_status
	End Function
	Public Sub SetStatus(ByVal value As ParseStatus) Implements IRecordEntry.SetStatus
		Me.m_status = value
	End Sub

	''' <summary>The kind of value held.</summary>
	Public Function GetInfo() As ValueKind Implements IRecordEntry.GetInfo
		Return Me.m_info
	End Function
	Public Sub SetInfo(ByVal value As ValueKind) Implements IRecordEntry.SetInfo
		Me.m_info = value
	End Sub

	''' <summary>Timestamp.</summary>
	Public Function GetMoment() As DateTime Implements IRecordEntry.GetMoment
		Return Me.m_moment
	End Function
	Public Sub SetMoment(ByVal value As DateTime) Implements IRecordEntry.SetMoment
		Me.m_moment = value
	End Sub

	''' <summary>Carry out the dirty work.</summary>
	Public Sub Decode(ByVal value As Object) Implements IRecordEntry.SetValue
		' The CLng conversion runs before fromNanoseconds enters its Try, so a payload that cannot
		' convert to Long throws here instead of setting Failed.
		Me.fromNanoseconds(CLng(value))
	End Sub

	''' <summary>Set the timestamp.</summary>
	Public Sub Record(ByVal value As DateTime, ByVal tz As TimeZoneWrapper) Implements IRecordEntry.Record
		Me.SetPayload(Me.toNanoseconds(value, tz))
	End Sub

	' nanoseconds since the epoch to a UTC timestamp
	Private Sub fromNanoseconds(ByVal value As Long)
		Dim ticks As Long
		Dim epoch As New DateTime(2001, 1, 1, 0, 0, 0, DateTimeKind.Utc)
		Try
			' One tick is 100 ns, so the count is divided by 100 as a Double and CLng rounds to
			' the nearest even tick: 150 ns gives 1.5, which becomes 2 ticks, and 250 ns gives
			' 2.5, which also becomes 2.
			ticks = CLng(value / 100)
			Me.m_status = ParseStatus.Success
			' AddTicks keeps the epoch's Utc kind. Past the DateTime range it throws, the Catch
			' overwrites the Success set just above with Failed, and m_moment keeps its old value.
			Me.m_moment = epoch.AddTicks(ticks)
		Catch
			Me.m_status = ParseStatus.Failed
		End Try
	End Sub

	' timestamp in the given timezone to nanoseconds since the epoch
	Private Function toNanoseconds(ByVal value As DateTime, ByVal tz As TimeZoneWrapper) As Long
		Dim nanos As Long
		Dim span As TimeSpan
		Dim epoch As New DateTime(2001, 1, 1, 0, 0, 0, DateTimeKind.Utc)
		Try
			' DateTime subtraction ignores Kind, so the value must be in UTC before it is measured
			' against the UTC epoch.
			value = tz.ConvertToUtc(value)
			span = value - epoch
			' One second after the epoch is 10,000,000 ticks, which gives 1,000,000,000 ns. A span
			' beyond about 292 years from 2001 exceeds Long once multiplied by 100.
			nanos = span.Ticks * 100
			Me.m_status = ParseStatus.Success
		Catch
			Me.m_status = ParseStatus.Failed
		End Try
		' On failure nanos is still 0, so Record stores 0 alongside a Failed status.
		Return nanos
	End Function

End Class
