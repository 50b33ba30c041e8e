''' <summary>
''' Converts between a Date and milliseconds since 1601-01-01 UTC. State reports the last
''' conversion.
''' </summary>
Friend NotInheritable Class Win1601MillisValue
    Implements ITimestampCodec

    Private _rawValue As Object
    Private _state As ConversionStatus
    Private _kind As ValueFormat
    Private _timestamp As Date


    Public Sub New()
        Kind = ValueFormat.Win1601Milliseconds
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
        ' The cast runs before the Try, so a non-numeric value throws to the caller and leaves
        ' State unchanged.
        FromMilliseconds(CDbl(value))
    End Sub

    Public Sub FromDateTime(ByVal value As Date, ByVal converter As TimeConverter) Implements ITimestampCodec.FromDateTime
        RawValue = ToMilliseconds(value, converter)
    End Sub

    Private Sub FromMilliseconds(ByVal value As Double)
        Dim baseDate = New Date(1601, 1, 1, 0, 0, 0, DateTimeKind.Utc)

        Try
            ' Success is set first and overwritten if AddMilliseconds throws on an out-of-range
            ' result. Timestamp then keeps its previous value.
            _state = ConversionStatus.Success
            _timestamp = baseDate.AddMilliseconds(value)
        Catch ex As Exception
            _state = ConversionStatus.Failed
        End Try
    End Sub

    Private Function ToMilliseconds(ByVal value As Date, ByVal converter As TimeConverter) As Long
        Dim baseDate = New Date(1601, 1, 1, 0, 0, 0, DateTimeKind.Utc)

        Try
            Dim converted = converter.Apply(value)
            ' Subtraction ignores DateTimeKind, so raw ticks are compared against the UTC base.
            ' Example: 1601-01-02 00:00 gives 86,400,000.
            Dim span = converted - baseDate
            ' CLng rounds any fractional millisecond to the nearest whole.
            Dim time = CLng(span.TotalMilliseconds)
            _state = ConversionStatus.Success

            Return time
        Catch ex As Exception
            _state = ConversionStatus.Failed
        End Try

        ' Only reached on failure; 0 is also the raw value of the base date itself.
        Return 0
    End Function
End Class
