''' <summary>
''' Converts between a non-negative seconds count and a Date, counting from midnight on 6 January
''' 1980. The epoch's Kind is left Unspecified, so decoded Timestamps carry no UTC or local marking,
''' and unlike Epoch1980Value no rounding correction is applied. AssignSeconds fills Timestamp.
''' AssignDate passes the date through the caller's TimeConverter and stores the count in RawValue
''' as a Long, and both report the outcome through State.
''' </summary>
Friend NotInheritable Class LocalEpoch1980Value
    Implements ITimestampCodec

    Public Sub New()
        Kind = ValueFormat.LocalEpoch1980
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
        DecodeSeconds(CDbl(value))
    End Sub

    Public Sub AssignDate(value As Date, converter As TimeConverter) Implements ITimestampCodec.AssignDate
        RawValue = EncodeSeconds(value, converter)
    End Sub

    Private Sub DecodeSeconds(value As Double)
        ' Negative input fails at once, and Timestamp keeps its earlier value.
        If value < 0 Then
            State = ConversionStatus.Failed
            Return
        End If

        Dim epoch As New Date(1980, 1, 6, 0, 0, 0, DateTimeKind.Unspecified)
        Try
            State = ConversionStatus.Success
            ' The result keeps the epoch's Unspecified Kind; an out-of-range result throws, and
            ' the Catch replaces the Success set just above.
            Timestamp = epoch.AddSeconds(value)
        Catch ex As Exception
            State = ConversionStatus.Failed
        End Try
    End Sub

    Private Function EncodeSeconds(value As Date, converter As TimeConverter) As Long
        Dim result As Long
        Dim epoch As New Date(1980, 1, 6, 0, 0, 0, DateTimeKind.Unspecified)

        Try
            value = converter.Apply(value)
            ' Comparison and subtraction use ticks only, so the converted date's Kind does not
            ' change the count; a date one hour after the epoch encodes to 3600.
            If value >= epoch Then
                result = CLng((value - epoch).TotalSeconds)
                State = ConversionStatus.Success
            Else
                State = ConversionStatus.Failed
                Return 0
            End If
        Catch ex As Exception
            State = ConversionStatus.Failed
        End Try

        ' Returns 0 when the Try throws before result is assigned.
        Return result
    End Function
End Class
