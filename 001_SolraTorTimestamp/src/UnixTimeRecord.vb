''' <summary>
''' Converts between a 14-byte buffer and a DateTime. The buffer holds a signed 56-bit count of
''' microseconds since 1970 UTC, with its bytes placed out of order at positions 6 to 12 and a
''' checksum at position 13. Load reads bytes 6 to 12 back into a moment. Record builds the buffer
''' from a DateTime shifted to UTC and stores its string form. The status shows whether the last
''' conversion succeeded.
''' </summary>
Friend NotInheritable Class UnixTimeRecord
	Implements IRecordEntry

	Private _value As Object
	Private _status As ParseStatus
	Private _info As ValueKind
	Private _dt As DateTime

	Public Sub New()
		SetInfo(ValueKind.UnixTime)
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
		' The cast and the byte indexing both happen before ReadBytes' Try. A payload that is not
		' a Byte array, or is too short, throws to the caller.
		ReadBytes(DirectCast(value, Byte()))
	End Sub

	Public Sub Record(dt As DateTime, zone As TimeZoneWrapper) Implements IRecordEntry.Record
		SetPayload(FormatBytes(dt, zone))
	End Sub

	Private Sub ReadBytes(value As Byte())
		' buffer(7) extends the sign of the 56-bit count, so dates before 1970 come back. Input
		' needs at least 13 bytes. Bytes 0-5 and the checksum are not read.
		Dim buffer(7) As Byte
		buffer(6) = value(9)
		buffer(5) = value(10)
		buffer(4) = value(11)
		buffer(3) = value(12)
		buffer(2) = value(6)
		buffer(1) = value(7)
		buffer(0) = value(8)
		If buffer(6) >= &H80 Then buffer(7) = &HFF
		' Reading the buffer little-endian, value(8) is the lowest byte and value(9) the highest.
		' For example, value(8)=1 with the others zero gives 1 microsecond, which is 1970-01-01
		' 00:00:00.000001 UTC.
		Dim micros As Long = System.BitConverter.ToInt64(buffer, 0)
		Dim epoch As New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)

		Try
			' Each microsecond is 10 ticks of 100 ns. AddTicks throws past the DateTime range,
			' which marks the record Empty.
			Dim ticks As Long = micros * 10
			_dt = epoch.AddTicks(ticks)
			_status = ParseStatus.Valid
		Catch ex As Exception
			_status = ParseStatus.Empty
		End Try
	End Sub

	Private Function FormatBytes(dt As DateTime, zone As TimeZoneWrapper) As String
		' The upper bound is 13, so the array has 14 bytes. Bytes 0 to 5 always stay zero.
		Dim bytes(13) As Byte
		Dim epoch As New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)

		Try
			dt = zone.ConvertToUtc(dt)
			Dim d As TimeSpan = dt - epoch
			' Integer division drops sub-microsecond ticks. micros(7) is never stored; it is only the
			' sign of micros(6).
			Dim micros As Byte() = System.BitConverter.GetBytes(d.Ticks \ 10)
			bytes(8) = micros(0)
			bytes(7) = micros(1)
			bytes(6) = micros(2)
			bytes(12) = micros(3)
			bytes(11) = micros(4)
			bytes(10) = micros(5)
			bytes(9) = micros(6)
			' The checksum covers all eight bytes of micros. For a count of 1 it is 1. For a count
			' of -1 it is 8×255=2040, and 2040 Mod 256 gives 248.
			bytes(13) = GetChecksum(micros)
			_status = ParseStatus.Valid
			Return RENLAVO.Utilities.BitConverter.ToString(bytes)
		Catch ex As Exception
			_status = ParseStatus.Empty
		End Try

		' After a failure this returns whatever bytes were filled before the exception.
		Return RENLAVO.Utilities.BitConverter.ToString(bytes)
	End Function

	Private Function GetChecksum(bytes As Byte()) As Byte
		Dim sum As Long
		For Each b As Byte In bytes
			sum += b
		Next

		' The sum is at most 8×255, so Mod 256 simply keeps its low byte.
		Return CByte(sum Mod 256)
	End Function

End Class
