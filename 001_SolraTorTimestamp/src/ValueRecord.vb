''' <summary>
''' Timestamp codec that represents a date as whole milliseconds since the Unix epoch; the
''' constructor sets its kind to UnixMilliseconds. AssignDate runs the date through the supplied
''' TimeConverter and stores the rounded millisecond count as a boxed Long. AssignSeconds goes the
''' other way and rebuilds Timestamp from a number of milliseconds. Both record Success or Failed in
''' State, which callers check before using the value.
''' </summary>
Friend NotInheritable Class ValueRecord
    Implements ITimestampCodec

    Private _rawValue As Object
    Private _state As ConversionStatus
    Private _kind As ValueFormat
    Private _timestamp As Date

    Public Sub New()

        Me.Kind = ValueFormat.UnixMilliseconds

    End Sub

    Public Property RawValue As Object Implements ITimestampCodec.RawValue
        Get
            Return Me._rawValue
        End Get
        Set(value As Object)
            Me._rawValue = value
        End Set
    End Property

    Public Property State As ConversionStatus Implements ITimestampCodec.State
        Get
            Return Me._state
        End Get
        Set(value As ConversionStatus)
            Me._state = value
        End Set
    End Property

    Public Property Kind As ValueFormat Implements ITimestampCodec.Kind
        Get
            Return Me._kind
        End Get
        Set(value As ValueFormat)
            Me._kind = value
        End Set
    End Property

    Public Property Timestamp As Date Implements ITimestampCodec.Timestamp
        Get
            Return Me._timestamp
        End Get
        Set(value As Date)
            Me._timestamp = value
        End Set
    End Property

    Public Sub AssignSeconds(value As Object) Implements ITimestampCodec.AssignSeconds

        ' The argument is converted with CDbl and treated as a count of milliseconds.
        Me.SetFromMilliseconds(CDbl(value))

    End Sub

    Public Sub AssignDate(value As Date, converter As TimeConverter) Implements ITimestampCodec.AssignDate

        ' RawValue is replaced even when conversion fails; in that case it holds 0 and State is
        ' Failed.
        Me.RawValue = Me.ToMilliseconds(value, converter)

    End Sub

    Private Sub SetFromMilliseconds(milliseconds As Double)

        Dim epoch As New Date(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)

        Try
            ' Success is set before AddMilliseconds, so an out-of-range result, which throws,
            ' overwrites it with Failed. Timestamp then keeps its previous value.
            Me._state = ConversionStatus.Success
            Me._timestamp = epoch.AddMilliseconds(milliseconds)
        Catch ex As Exception
            Me._state = ConversionStatus.Failed
        End Try

    End Sub

    Private Function ToMilliseconds(value As Date, converter As TimeConverter) As Long

        Dim result As Long
        Dim span As TimeSpan
        Dim epoch As New Date(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)

        Try
            value = converter.ConvertTime(value)
            ' Date subtraction compares ticks only and ignores DateTimeKind, so the converter's
            ' result is measured against the epoch as if it were UTC.
            span = value - epoch
            ' CLng rounds to the nearest whole millisecond with ties to even, so 2.5 ms becomes 2
            ' and 3.5 ms becomes 4. A date two seconds after the epoch gives 2000.
            result = CLng(span.TotalMilliseconds)
            Me._state = ConversionStatus.Success
        Catch ex As Exception
            Me._state = ConversionStatus.Failed
        End Try

        Return result

    End Function

End Class
