' Converts between time-based GUIDs and a DateTime, in one of two forms chosen at construction.
' GuidBytes takes a byte array and records a byte string. Guid takes a Guid and records its string
' form. Load reads the time out through GuidInformation and marks it as UTC. Record shifts a
' DateTime to UTC and generates a time-based GUID from it. Any other kind makes both methods do
' nothing.
Imports RENLAVO.Utilities

Friend NotInheritable Class UuidRecord
	Implements IRecordEntry

	Private _value As Object
	Private _status As ParseStatus
	Private _info As ValueKind
	Private _dt As DateTime

	Public Sub New(kind As ValueKind)
		SetInfo(kind)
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
		' For other kinds, the status and the moment keep their previous values.
		Select Case GetInfo()
			Case ValueKind.GuidBytes
				ReadGuid(DirectCast(value, Byte()))
			Case ValueKind.Guid
				' CType unboxes outside the Try, so a value that is not a Guid throws to the
				' caller.
				ReadGuid(CType(value, Guid))
		End Select
	End Sub

	Public Sub Record(dt As DateTime, zone As TimeZoneWrapper) Implements IRecordEntry.Record
		Select Case GetInfo()
			Case ValueKind.GuidBytes
				SetPayload(FormatGuidBytes(dt, zone))
			Case ValueKind.Guid
				SetPayload(FormatGuid(dt, zone))
		End Select
	End Sub

	Private Sub ReadGuid(value As Byte())
		Try
			Dim gi As New GuidInformation(value)

			_status = ParseStatus.Valid
			' SpecifyKind relabels the time without shifting it, so gi.Time is taken as already
			' being UTC.
			_dt = DateTime.SpecifyKind(gi.Time, DateTimeKind.Utc)
		Catch ex As Exception
			_status = ParseStatus.Empty
		End Try
	End Sub

	Private Sub ReadGuid(value As Guid)
		Try
			Dim gi As New GuidInformation(value)

			_status = ParseStatus.Valid
			_dt = DateTime.SpecifyKind(gi.Time, DateTimeKind.Utc)
		Catch ex As Exception
			_status = ParseStatus.Empty
		End Try
	End Sub

	Private Function FormatGuid(dt As DateTime, zone As TimeZoneWrapper) As String
		Dim gen As New GuidGenerator
		Dim g As String = String.Empty

		Try
			dt = zone.ConvertToUtc(dt)
			g = gen.GenerateTimeBasedGuid(dt).ToString()
			_status = ParseStatus.Valid
		Catch ex As Exception
			_status = ParseStatus.Empty
		End Try

		' On failure the payload is an empty string.
		Return g
	End Function

	Private Function FormatGuidBytes(dt As DateTime, zone As TimeZoneWrapper) As String
		Dim bytes As Byte() = Nothing
		Dim gen As New GuidGenerator

		Try
			dt = zone.ConvertToUtc(dt)
			' ToByteArray writes the first three GUID groups little-endian, so this byte string
			' differs in order from the text that FormatGuid records.
			bytes = gen.GenerateTimeBasedGuid(dt).ToByteArray()
			_status = ParseStatus.Valid
		Catch ex As Exception
			_status = ParseStatus.Empty
		End Try

		Return RENLAVO.Utilities.BitConverter.ToString(bytes)
	End Function

End Class
