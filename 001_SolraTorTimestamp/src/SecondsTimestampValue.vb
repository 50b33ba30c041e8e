' Converts a DateTime to and from a Base64 URL string holding a 32-bit count of whole seconds
' since the UTC Unix epoch. Record converts the value to UTC through the zone, encodes it and
' stores the string as the payload, while Decode turns a payload string back into the moment. Each
' path sets the status to Valid, or to Invalid when a step inside its Try throws.
Imports RENLAVO.Utilities.Encoders

''' <summary>
''' <para>Represent a (DateTime) value into/out-of a Base64 URL encoded <c>String</c>.</para>
''' <para>Values are 32bit numbers representing seconds from UTC epoch 01/01/1970.</para>
''' </summary>
Friend NotInheritable Class SecondsTimestampValue
	Implements IRecordEntry

	Private _payload As Object
	Private _status As ParseStatus
	Private _info As ValueKind
	Private _moment As DateTime

	Public Sub New()
		SetInfo(ValueKind.SecondsTimestamp)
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
		' CStr runs before OnDecode's Try, so a value that cannot convert to String throws to the
		' caller.
		OnDecode(CStr(value))
	End Sub

	Public Sub Record(ByVal value As DateTime, ByVal zone As TimeZoneWrapper) Implements IRecordEntry.Record
		SetPayload(OnEncode(value, zone))
	End Sub

	''' <summary>
	''' The DateTime representing the 32 bit number of seconds from UTC epoch 01/01/1970
	''' </summary>
	Private Sub OnDecode(ByVal value As String)

		Try
			Dim epoch As DateTime = New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
			' ToInt32 reads the first four decoded bytes in platform byte order and ignores any
			' extra; fewer than four throws and gives Invalid. On a little-endian machine, bytes
			' 10,0,0,0 mean 10 seconds.
			Dim seconds As Double = BitConverter.ToInt32(New Base64UrlDecoder().Decode(value), 0)
			_status = ParseStatus.Valid
			' Any Int32 count of seconds stays within DateTime's range, so this addition cannot
			' fail.
			_moment = epoch.AddSeconds(seconds)
		Catch
			_status = ParseStatus.Invalid
		End Try
	End Sub

	''' <summary>
	''' The Base64 URL encoded <c>String</c> representing the DateTime specified.
	''' </summary>
	Private Function OnEncode(ByVal value As DateTime, ByVal zone As TimeZoneWrapper) As String
		Dim temp As TimeSpan
		Dim epoch As DateTime = New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
		Dim encoded As String = String.Empty

		Try
			value = zone.ConvertToUtc(value)
			temp = value - epoch
			' CInt rounds to the nearest whole second, with halves going to the even number (2.5 s
			' gives 2, 3.5 s gives 4); counts outside Int32 range throw OverflowException and give
			' Invalid.
			Dim raw As Byte() = BitConverter.GetBytes(CInt(temp.TotalSeconds))
			encoded = New Base64UrlEncoder().Encode(raw)

			_status = ParseStatus.Valid
		Catch
			_status = ParseStatus.Invalid
		End Try

		' On failure this is the empty string, which Record still stores as the payload.
		Return encoded
	End Function

End Class
