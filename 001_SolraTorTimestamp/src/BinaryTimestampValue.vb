''' <summary>
''' Converts between a Date and a 16-byte record of eight 16-bit fields in the order year, month,
''' day of week, day, hour, minute, second, millisecond, the field order of the Win32 SYSTEMTIME
''' structure. Record converts the moment to UTC through the zone wrapper, packs it with SaveBytes
''' and stores the text form of the bytes as the payload. Load takes a raw byte array, and LoadBytes
''' rebuilds a UTC Date into the moment field. Each conversion catches its own errors and records
''' success or failure in the status field.
''' </summary>
Friend NotInheritable Class BinaryTimestampValue
	Implements IRecordEntry

	Private mPayload As Object
	Private mStatus As ParseStatus
	Private mInfo As ValueKind
	Private mMoment As Date

	Public Sub New()
		SetInfo(ValueKind.SystemTime)
	End Sub

	Public Function GetPayload() As Object Implements IRecordEntry.GetPayload
		Return mPayload
	End Function

	Public Sub SetPayload(ByVal value As Object) Implements IRecordEntry.SetPayload
		mPayload = value
	End Sub

	Public Function GetStatus() As ParseStatus Implements IRecordEntry.GetStatus
		Return mStatus
	End Function

	Public Sub SetStatus(ByVal value As ParseStatus) Implements IRecordEntry.SetStatus
		mStatus = value
	End Sub

	Public Function GetInfo() As ValueKind Implements IRecordEntry.GetInfo
		Return mInfo
	End Function

	Public Sub SetInfo(ByVal value As ValueKind) Implements IRecordEntry.SetInfo
		mInfo = value
	End Sub

	Public Function GetMoment() As Date Implements IRecordEntry.GetMoment
		Return mMoment
	End Function

	Public Sub SetMoment(ByVal value As Date) Implements IRecordEntry.SetMoment
		mMoment = value
	End Sub

	Public Sub Load(ByVal value As Object) Implements IRecordEntry.SetValue
		' The cast runs before LoadBytes' Try, so a value that is not a byte array throws
		' InvalidCastException to the caller instead of setting KO.
		LoadBytes(CType(value, Byte()))
	End Sub

	Public Sub Record(ByVal moment As Date, ByVal zone As TimeZoneWrapper) Implements IRecordEntry.Record
		SetPayload(SaveBytes(moment, zone))
	End Sub

	Private Sub LoadBytes(ByVal bytes() As Byte)
		Try
			' Bytes 4-5, the day of week, are skipped, so a stored day of week is never checked
			' against the date. An array shorter than 16 bytes, or an impossible date such as
			' month 13, throws into the Catch and sets KO, leaving the previous moment unchanged.
			Dim year As Integer = System.BitConverter.ToInt16(bytes, 0)
			Dim month As Integer = System.BitConverter.ToInt16(bytes, 2)
			Dim day As Integer = System.BitConverter.ToInt16(bytes, 6)
			Dim hour As Integer = System.BitConverter.ToInt16(bytes, 8)
			Dim minute As Integer = System.BitConverter.ToInt16(bytes, 10)
			Dim second As Integer = System.BitConverter.ToInt16(bytes, 12)
			Dim millisecond As Integer = System.BitConverter.ToInt16(bytes, 14)
			Dim moment As New Date(year, month, day, hour, minute, second, millisecond, DateTimeKind.Utc)
			mStatus = ParseStatus.ValueOK
			mMoment = moment
		Catch
			mStatus = ParseStatus.KO
		End Try
	End Sub

	Private Function SaveBytes(ByVal moment As Date, ByVal zone As TimeZoneWrapper) As String
		Dim bytes(15) As Byte
		Try
			moment = zone.ConvertToUtc(moment)
			' Each field becomes two bytes in the machine's byte order; on a little-endian
			' machine, year 2024 (0x07E8) is stored as E8 07 in bytes 0-1.
			Dim yearBytes() As Byte = System.BitConverter.GetBytes(CShort(moment.Year))
			bytes(0) = yearBytes(0)
			bytes(1) = yearBytes(1)
			Dim monthBytes() As Byte = System.BitConverter.GetBytes(CShort(moment.Month))
			bytes(2) = monthBytes(0)
			bytes(3) = monthBytes(1)
			' DayOfWeek counts from Sunday as 0 to Saturday as 6.
			Dim dayOfWeekBytes() As Byte = System.BitConverter.GetBytes(CShort(moment.DayOfWeek))
			bytes(4) = dayOfWeekBytes(0)
			bytes(5) = dayOfWeekBytes(1)
			Dim dayBytes() As Byte = System.BitConverter.GetBytes(CShort(moment.Day))
			bytes(6) = dayBytes(0)
			bytes(7) = dayBytes(1)
			Dim hourBytes() As Byte = System.BitConverter.GetBytes(CShort(moment.Hour))
			bytes(8) = hourBytes(0)
			bytes(9) = hourBytes(1)
			Dim minuteBytes() As Byte = System.BitConverter.GetBytes(CShort(moment.Minute))
			bytes(10) = minuteBytes(0)
			bytes(11) = minuteBytes(1)
			Dim secondBytes() As Byte = System.BitConverter.GetBytes(CShort(moment.Second))
			bytes(12) = secondBytes(0)
			bytes(13) = secondBytes(1)
			Dim millisecondBytes() As Byte = System.BitConverter.GetBytes(CShort(moment.Millisecond))
			bytes(14) = millisecondBytes(0)
			bytes(15) = millisecondBytes(1)
			mStatus = ParseStatus.ValueOK
		Catch
			' If conversion fails part way, the fields already copied stay in the array, which is
			' still returned and stored as the payload by Record.
			mStatus = ParseStatus.KO
		End Try
		Return RENLAVO.Utilities.BitConverter.ToString(bytes)
	End Function

End Class
