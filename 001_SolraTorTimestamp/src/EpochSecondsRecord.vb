''' <summary>
''' Converts between a count of seconds since midnight UTC on 31 December 1989 and a DateTime. Load
''' turns the incoming value into a Double and adds that many seconds to the epoch to set the
''' moment. Record shifts a given DateTime to UTC through the zone and stores the whole seconds
''' since the epoch as a Long payload. Both paths set the status to Valid, or to Empty when the
''' conversion throws.
''' </summary>
Friend NotInheritable Class EpochSecondsRecord
	Implements IRecordEntry

	Private _value As Object
	Private _status As ParseStatus
	Private _info As ValueKind
	Private _dt As DateTime

	Public Sub New()
		SetInfo(ValueKind.EpochSeconds)
	End Sub

	Public Function GetPayload() As Object Implements IRecordEntry.GetPayload
		Return _value
	End Function

	Public Sub SetPayload(value As Object) Implements IRecordEntry.SetPayload
		_value = value
	End Sub

	Public Function GetStatus() As ParseStatus Implements IRecordEntry.GetStatus
		Return _status
	End Function

	Public Sub SetStatus(value As ParseStatus) Implements IRecordEntry.SetStatus
		_status = value
	End Sub

	Public Function GetInfo() As ValueKind Implements IRecordEntry.GetInfo
		Return _info
	End Function

	Public Sub SetInfo(value As ValueKind) Implements IRecordEntry.SetInfo
		_info = value
	End Sub

	Public Function GetMoment() As DateTime Implements IRecordEntry.GetMoment
		Return _dt
	End Function

	Public Sub SetMoment(value As DateTime) Implements IRecordEntry.SetMoment
		_dt = value
	End Sub

	Public Sub Load(value As Object) Implements IRecordEntry.SetValue
		' CDbl runs before FetchDate's Try, so a value that cannot be converted to Double throws
		' to the caller instead of setting Empty.
		FetchDate(CDbl(value))
	End Sub

	Public Sub Record(dt As DateTime, zone As TimeZoneWrapper) Implements IRecordEntry.Record
		SetPayload(FormatDate(dt, zone))
	End Sub

	Private Sub FetchDate(seconds As Double)
		Dim epoch As New DateTime(1989, 12, 31, 0, 0, 0, DateTimeKind.Utc)

		Try
			' Valid is set first. If AddSeconds leaves the DateTime range it throws, the status
			' becomes Empty, and _dt keeps its previous value.
			_status = ParseStatus.Valid
			_dt = epoch.AddSeconds(seconds)
		Catch ex As Exception
			_status = ParseStatus.Empty
		End Try
	End Sub

	Private Function FormatDate(dt As DateTime, zone As TimeZoneWrapper) As Object
		Try
			Dim epoch As New DateTime(1989, 12, 31, 0, 0, 0, DateTimeKind.Utc)
			dt = zone.ConvertToUtc(dt)
			Dim d As TimeSpan = dt - epoch

			_status = ParseStatus.Valid
			' CLng rounds half to even, so 2.5 seconds are stored as 2 and 3.5 seconds as 4.
			Return CLng(d.TotalSeconds)
		Catch ex As Exception
			_status = ParseStatus.Empty
		End Try

		' Reached only after a failure, so the payload becomes Nothing.
		Return Nothing
	End Function

End Class
