''' <summary>
''' Raw values count nanoseconds since 2001-01-01 UTC, since one .NET tick is 100 of them.
''' </summary>
Friend NotInheritable Class Epoch2001TicksValue
    Implements ITimestampCodec

    Private _rawValue As Object
    Private _state As ConversionStatus
    Private _kind As ValueFormat
    Private _timestamp As Date


    Public Sub New()
        Kind = ValueFormat.Epoch2001Ticks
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
        ' The cast is outside the Try, so non-integer input throws to the caller with State
        ' unchanged.
        FromNanoseconds(CLng(value))
    End Sub

    Public Sub FromDateTime(ByVal value As Date, ByVal converter As TimeConverter) Implements ITimestampCodec.FromDateTime
        RawValue = ToNanoseconds(value, converter)
    End Sub

    Private Sub FromNanoseconds(ByVal value As Long)
        Dim baseDate = New Date(2001, 1, 1, 0, 0, 0, DateTimeKind.Utc)

        Try
            ' Example: 1,000,000,000 raw becomes 10,000,000 ticks, one second. The division is
            ' done in Double and CLng rounds, so remainders under 100 are lost.
            Dim ticks = CLng(value / 100)
            _state = ConversionStatus.Success
            ' If AddTicks throws, State ends Failed and Timestamp keeps its previous value.
            _timestamp = baseDate.AddTicks(ticks)
        Catch ex As Exception
            _state = ConversionStatus.Failed
        End Try
    End Sub

    Private Function ToNanoseconds(ByVal value As Date, ByVal converter As TimeConverter) As Long
        Dim baseDate = New Date(2001, 1, 1, 0, 0, 0, DateTimeKind.Utc)

        Try
            Dim converted = converter.Apply(value)
            Dim span = converted - baseDate
            ' A Long holds about 292 years of nanoseconds, so only dates within that span of 2001
            ' give a valid raw value.
            Dim nanoseconds = span.Ticks * 100
            _state = ConversionStatus.Success

            Return nanoseconds
        Catch ex As Exception
            _state = ConversionStatus.Failed
        End Try

        Return 0
    End Function
End Class
