''' <summary>
''' Converts between a count of seconds from midnight UTC on 1 January 1904 and a Date.
''' AssignSeconds decodes the input into Timestamp. AssignDate runs the date through the caller's
''' TimeConverter and stores the whole-second count in RawValue as a Long. Each conversion reports
''' success or failure through State instead of throwing.
''' </summary>
Friend NotInheritable Class Epoch1904Value
    Implements ITimestampCodec

    Public Sub New()
        Kind = ValueFormat.Epoch1904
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
        ' CDbl runs before the Try in DecodeSeconds, so input it cannot convert throws from here
        ' and leaves State unchanged.
        DecodeSeconds(CDbl(value))
    End Sub

    Public Sub AssignDate(value As Date, converter As TimeConverter) Implements ITimestampCodec.AssignDate
        RawValue = EncodeSeconds(value, converter)
    End Sub

    Private Sub DecodeSeconds(value As Double)
        Dim epoch As New Date(1904, 1, 1, 0, 0, 0, DateTimeKind.Utc)
        Try
            State = ConversionStatus.Success
            ' AddSeconds throws when the result falls outside the Date range; the Catch then
            ' overwrites the Success set above, and Timestamp keeps its earlier value. For
            ' example, 86400 gives one day past the epoch.
            Timestamp = epoch.AddSeconds(value)
        Catch ex As Exception
            State = ConversionStatus.Failed
        End Try
    End Sub

    Private Function EncodeSeconds(value As Date, converter As TimeConverter) As Long
        Dim epoch As New Date(1904, 1, 1, 0, 0, 0, DateTimeKind.Utc)
        Dim span As TimeSpan

        Try
            value = converter.Apply(value)
            span = value - epoch
            ' Date subtraction compares ticks and ignores Kind, and CLng rounds to the nearest
            ' whole second, with halves going to even. Dates before the epoch give negative
            ' counts. On failure the function result is never assigned, so AssignDate stores 0.
            EncodeSeconds = CLng(span.TotalSeconds)
            State = ConversionStatus.Success
        Catch ex As Exception
            State = ConversionStatus.Failed
        End Try
    End Function
End Class
