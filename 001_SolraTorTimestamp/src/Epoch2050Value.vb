''' <summary>
''' Converts between a signed whole-second count from midnight UTC on 1 January 2050 and a Date.
''' AssignSeconds decodes the count into Timestamp. AssignDate runs the date through the caller's
''' TimeConverter and stores the offset in RawValue as a Long, and every outcome is reported through
''' State. Negative counts are accepted and give dates before the epoch.
''' </summary>
Friend NotInheritable Class Epoch2050Value
    Implements ITimestampCodec

    Public Sub New()
        Kind = ValueFormat.Epoch2050
    End Sub

    Private _rawValue As Object

    Public Property RawValue As Object Implements ITimestampCodec.RawValue
        Get
            Return _rawValue
        End Get

        Set(value As Object)
            _rawValue = value
        End Set
    End Property

    Private _state As ConversionStatus

    Public Property State As ConversionStatus Implements ITimestampCodec.State
        Get
            Return _state
        End Get

        Set(value As ConversionStatus)
            _state = value
        End Set
    End Property

    Private _kind As ValueFormat

    Public Property Kind As ValueFormat Implements ITimestampCodec.Kind
        Get
            Return _kind
        End Get

        Set(value As ValueFormat)
            _kind = value
        End Set
    End Property

    Private _timestamp As Date

    Public Property Timestamp As Date Implements ITimestampCodec.Timestamp
        Get
            Return _timestamp
        End Get

        Set(value As Date)
            _timestamp = value
        End Set
    End Property

    Public Sub AssignSeconds(value As Object) Implements ITimestampCodec.AssignSeconds
        ' CLng rounds fractional input to a whole second, with halves going to even, before
        ' decoding. Because it runs outside any Try, values it cannot convert throw here.
        DecodeSeconds(CLng(value))
    End Sub

    Public Sub AssignDate(value As Date, converter As TimeConverter) Implements ITimestampCodec.AssignDate
        RawValue = EncodeSeconds(value, converter)
    End Sub

    Private Sub DecodeSeconds(value As Long)
        Dim epoch As New Date(2050, 1, 1, 0, 0, 0, DateTimeKind.Utc)
        Try
            State = ConversionStatus.Success
            ' For example, -86400 gives one day before the epoch; results outside the Date range
            ' throw and turn State to Failed.
            Timestamp = epoch.AddSeconds(value)
        Catch ex As Exception
            State = ConversionStatus.Failed
        End Try
    End Sub

    Private Function EncodeSeconds(value As Date, converter As TimeConverter) As Long
        Dim epoch As New Date(2050, 1, 1, 0, 0, 0, DateTimeKind.Utc)
        Dim span As TimeSpan

        Try
            value = converter.Apply(value)
            span = value - epoch
            ' Ticks are compared without regard to Kind. On failure the return value is never
            ' assigned, so AssignDate stores 0.
            EncodeSeconds = CLng(span.TotalSeconds)
            State = ConversionStatus.Success
        Catch ex As Exception
            State = ConversionStatus.Failed
        End Try
    End Function
End Class
