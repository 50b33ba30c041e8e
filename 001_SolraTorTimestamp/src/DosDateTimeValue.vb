''' <summary>
''' Packed 32-bit date: bits 29-31 weekday, 20-28 years after 1900, 16-19 month, 11-15 day, 6-10
''' hour, 0-5 minute. Seconds are not stored.
''' </summary>
Friend NotInheritable Class DosDateTimeValue
    Implements ITimestampCodec

    Private _rawValue As Object
    Private _state As ConversionStatus
    Private _kind As ValueFormat
    Private _timestamp As Date


    Public Sub New()
        Kind = ValueFormat.DosDateTime
    End Sub

    Public Property RawValue As Object Implements ITimestampCodec.RawValue
        Get
            Return _rawValue
        End Get
        Set(value As Object)
            _rawValue = value
        End Set
    End Property

    Public Property State As ConversionStatus Implements ITimestampCodec.State
        Get
            Return _state
        End Get
        Set(value As ConversionStatus)
            _state = value
        End Set
    End Property

    Public Property Kind As ValueFormat Implements ITimestampCodec.Kind
        Get
            Return _kind
        End Get
        Set(value As ValueFormat)
            _kind = value
        End Set
    End Property

    Public Property Timestamp As Date Implements ITimestampCodec.Timestamp
        Get
            Return _timestamp
        End Get
        Set(value As Date)
            _timestamp = value
        End Set
    End Property

    Public Sub AssignSeconds(ByVal value As Object) Implements ITimestampCodec.AssignSeconds
        ' The cast is outside DecodeBits' Try, so a non-byte-array value throws to the caller.
        ' Unlike the other codecs, a failed decode sets Timestamp to Date.MinValue.
        Timestamp = DecodeBits(CType(value, Byte()))
    End Sub

    Public Sub FromDateTime(ByVal value As Date, ByVal converter As TimeConverter) Implements ITimestampCodec.FromDateTime
        RawValue = EncodeBits(value)
    End Sub

    Private Function DecodeBits(ByVal value As Byte()) As Date
        Try
            ' Reads the first four bytes in machine byte order. A null or shorter array throws and
            ' ends as Failed. Weekday bits are ignored.
            Dim bits = BitConverter.ToUInt32(value, 0)
            Dim year = 1900 + CInt((bits And &H1FF00000UI) >> 20)
            Dim month = CInt((bits And &HF0000UI) >> 16)
            Dim day = CInt((bits And &HF800UI) >> 11)
            Dim hour = CInt((bits And &H7C0UI) >> 6)
            Dim minute = CInt(bits And &H3FUI)
            _state = ConversionStatus.Success

            ' Fields outside a valid date, such as month 0, make the constructor throw. The result
            ' has Unspecified kind.
            Return New Date(year, month, day, hour, minute, 0)
        Catch ex As Exception
            _state = ConversionStatus.Failed

            Return Date.MinValue
        End Try
    End Function

    Private Function EncodeBits(ByVal value As Date) As String
        Try
            ' Nine year bits hold 0 to 511, hence 1900 to 2411.
            If value.Year < 1900 OrElse value.Year > 2411 Then
                _state = ConversionStatus.Failed

                Return String.Empty
            End If
            Dim dayOfWeek = CInt(value.DayOfWeek) << 29 And &HE0000000
            Dim year = (value.Year - 1900) << 20 And &H1FF00000
            Dim month = value.Month << 16 And &HF0000
            Dim dayOfMonth = value.Day << 11 And &HF800
            Dim hour = value.Hour << 6 And &H7C0
            Dim minute = value.Minute And &H3F

            ' Example: Friday 2024-03-15 14:30 packs to &HA7C37B9E.
            Dim bits = dayOfWeek Or year Or month Or dayOfMonth Or hour Or minute
            ' GetBytes uses the same byte order that DecodeBits reads, so the two round-trip apart
            ' from seconds.
            Dim bytes = BitConverter.GetBytes(bits)
            _state = ConversionStatus.Success

            Return Coding.Utilities.BitConverter.ToString(bytes)
        Catch ex As Exception
            _state = ConversionStatus.Failed

            Return String.Empty
        End Try
    End Function
End Class
