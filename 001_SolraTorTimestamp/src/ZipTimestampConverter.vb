''' <summary>
''' Converts between DOS-style packed date/time values and DateTime in three byte layouts, picked by
''' Kind. Decoding takes a byte array through AssignSeconds, splits it into date, time and an
''' optional hundredths byte, and unpacks these into Timestamp. Encoding takes a DateTime through
''' AssignDate, packs it into the same fields, orders the bytes by layout and stores the text from
''' Coding.Utilities.BitConverter.ToString in RawValue. Failures inside either path set State to
''' Invalid rather than throwing.
''' </summary>
Friend NotInheritable Class ZipTimestampConverter
	Implements ITimestampCodec

	' Fields
	Private ReadOnly defaultDateTime As DateTime = New DateTime(1980, 1, 1)
	Private _rawValue As Object
	Private _state As ConversionStatus
	Private _kind As ValueFormat
	Private _timestamp As DateTime

	' Methods
	Public Sub New(ByVal dateTimeFormat As ValueFormat)
		Me.Kind = dateTimeFormat
	End Sub

	' Properties
	Public Property RawValue As Object Implements ITimestampCodec.RawValue
		Get
			Return Me._rawValue
		End Get
		Set(ByVal value As Object)
			Me._rawValue = value
		End Set
	End Property

	Public Property State As ConversionStatus Implements ITimestampCodec.State
		Get
			Return Me._state
		End Get
		Set(ByVal value As ConversionStatus)
			Me._state = value
		End Set
	End Property

	Public Property Kind As ValueFormat Implements ITimestampCodec.Kind
		Get
			Return Me._kind
		End Get
		Set(ByVal value As ValueFormat)
			Me._kind = value
		End Set
	End Property

	Public Property Timestamp As DateTime Implements ITimestampCodec.Timestamp
		Get
			Return Me._timestamp
		End Get
		Set(ByVal value As DateTime)
			Me._timestamp = value
		End Set
	End Property

	Public Sub AssignSeconds(ByVal value As Object) Implements ITimestampCodec.AssignSeconds
		' The cast runs outside the decode's Try block, so an argument that is not a byte array
		' throws InvalidCastException to the caller.
		Me.Set(DirectCast(value, Byte()))
	End Sub
	Public Sub [Set](ByVal dateTime As DateTime, ByVal converter As TimeConverter) Implements ITimestampCodec.AssignDate

		Select Case (Me.Kind)
			Case ValueFormat.dosDate
				Me.RawValue = Me.GetDOSDate(dateTime)
			Case ValueFormat.dosDateBigEndian
				Me.RawValue = Me.GetDOSDateBE(dateTime)
			Case ValueFormat.dosDateTime
				Me.RawValue = Me.GetDOSDateTime(dateTime)

		End Select

	End Sub
	''' <summary>
	''' dosDate and dosDateTime need four bytes and dosDateBigEndian five, read in the machine's
	''' byte order; a shorter or null buffer throws, and the Catch marks State Invalid.
	''' </summary>
	Private Sub [Set](ByVal buffer As Byte())
		Dim [date] As UInt16
		Dim time As UInt16
		Dim milliseconds As Byte

		Try

			milliseconds = 0

			Select Case (Me.Kind)
				Case ValueFormat.dosDate

					[date] = BitConverter.ToUInt16(buffer, 0)
					time = BitConverter.ToUInt16(buffer, 2)

				Case ValueFormat.dosDateBigEndian

					milliseconds = buffer(0)
					time = BitConverter.ToUInt16(buffer, 1)
					[date] = BitConverter.ToUInt16(buffer, 3)

				Case ValueFormat.dosDateTime

					time = BitConverter.ToUInt16(buffer, 0)
					[date] = BitConverter.ToUInt16(buffer, 2)

			End Select

			' Valid is set first, so if ToDateTime throws, the Catch overwrites it and _timestamp
			' keeps its old value.
			Me._state = ConversionStatus.Valid
			Me._timestamp = Me.ToDateTime([date], time, milliseconds)
		Catch
			Me._state = ConversionStatus.Invalid
		End Try

	End Sub
	Private Function ToDateTime(ByVal [date] As UInt16, ByVal time As UInt16, ByVal milliseconds As Byte) As DateTime

		' Zero and all-ones date words count as empty and map to 1 January 1980.
		If ([date] = 0 OrElse [date] = UInt16.MaxValue) Then
			Return Me.defaultDateTime
		End If

		' The date word holds a 7-bit year offset, a 4-bit month and a 5-bit day; 0x5A21 gives 45,
		' 1 and 1, so 1 January 2025. A month or day of 0 makes the DateTime constructor throw.
		Dim year = 1980 + (([date] And &HFE00) >> 9)
		Dim month = ([date] And &H1E0) >> 5
		Dim day = [date] And &H1F

		Dim hour = (time And &HF800) >> 11
		Dim minute = (time And &H7E0) >> 5
		' Seconds are stored halved, and the hundredths byte restores the odd second: a stored 6
		' with hundredths 150 gives second 12 + 1 = 13 and millisecond 50 * 10 = 500.
		Dim second = ((time And &H1F) * 2) + (milliseconds \ 100)
		Dim millisecond = (milliseconds Mod 100) * 10

		Return New DateTime(year, month, day, hour, minute, second, millisecond)

	End Function
	Private Sub ToDOSDateTime(ByVal dateTime As DateTime, ByRef [date] As UInt16, ByRef time As UInt16, ByRef milliseconds As Byte)

		' Earlier dates become 1 January 1980; the year offset is also masked to 7 bits, so years
		' after 2107 lose their high bits.
		If (dateTime.Year < 1980) Then
			dateTime = Me.defaultDateTime
		End If

		[date] = CUShort(((dateTime.Year - 1980) << 9 And &HFE00) Or (dateTime.Month << 5 And &H1E0) Or (dateTime.Day And &H1F))
		time = CUShort((dateTime.Hour << 11 And &HF800) Or (dateTime.Minute << 5 And &H7E0) Or (dateTime.Second \ 2 And &H1F))
		' Holds the odd second as 100 plus hundredths, from 0 to 199, dropping precision below 10
		' ms: 13 s 500 ms becomes 100 + 50 = 150.
		milliseconds = CByte(((dateTime.Second Mod 2) * 100) + (dateTime.Millisecond \ 10))

	End Sub
	Private Function GetDOSDateTime(ByVal dateTime As DateTime) As String

		Dim [date] As UInt16
		Dim time As UInt16
		Dim milliseconds As Byte
		Dim buffer(3) As Byte

		Try

			Me.ToDOSDateTime(dateTime, [date], time, milliseconds)

			Dim bufferTime As Byte() = BitConverter.GetBytes(time)
			Dim bufferDate As Byte() = BitConverter.GetBytes([date])

			buffer(0) = bufferTime(0)
			buffer(1) = bufferTime(1)
			buffer(2) = bufferDate(0)
			buffer(3) = bufferDate(1)

			Me._state = ConversionStatus.Valid
			Return Coding.Utilities.BitConverter.ToString(buffer)

		Catch
			Me._state = ConversionStatus.Invalid
		End Try

		' Reached only after the Catch, so RawValue becomes empty while State is Invalid.
		Return String.Empty

	End Function
	Private Function GetDOSDateBE(ByVal dateTime As DateTime) As String

		Dim [date] As UInt16
		Dim time As UInt16
		Dim milliseconds As Byte
		Dim buffer(4) As Byte

		Try

			Me.ToDOSDateTime(dateTime, [date], time, milliseconds)

			Dim bufferTime As Byte() = BitConverter.GetBytes(time)
			Dim bufferDate As Byte() = BitConverter.GetBytes([date])

			buffer(0) = milliseconds
			buffer(1) = bufferTime(0)
			buffer(2) = bufferTime(1)
			buffer(3) = bufferDate(0)
			buffer(4) = bufferDate(1)

			Me._state = ConversionStatus.Valid
			Return Coding.Utilities.BitConverter.ToString(buffer)

		Catch
			Me._state = ConversionStatus.Invalid
		End Try

		Return String.Empty

	End Function
	Private Function GetDOSDate(ByVal dateTime As DateTime) As String

		Dim [date] As UInt16
		Dim time As UInt16
		Dim milliseconds As Byte
		Dim buffer(3) As Byte

		Try

			Me.ToDOSDateTime(dateTime, [date], time, milliseconds)

			Dim bufferTime As Byte() = BitConverter.GetBytes(time)
			Dim bufferDate As Byte() = BitConverter.GetBytes([date])

			buffer(0) = bufferDate(0)
			buffer(1) = bufferDate(1)
			buffer(2) = bufferTime(0)
			buffer(3) = bufferTime(1)

			Me._state = ConversionStatus.Valid
			Return Coding.Utilities.BitConverter.ToString(buffer)

		Catch
			Me._state = ConversionStatus.Invalid
		End Try

		Return String.Empty

	End Function

End Class
