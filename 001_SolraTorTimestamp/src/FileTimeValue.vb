''' <summary>
''' Converts between NT file-time tick counts and dates. AssignSeconds turns its argument into a
''' Long and adds it as 100-nanosecond ticks to a UTC epoch. AssignTimestamp passes a date through
''' the converter's Apply and stores the tick difference in RawValue. Both set State to Success, or
''' to Unknown when the work throws.
''' </summary>
Friend NotInheritable Class FileTimeValue
    Implements ITimestampCodec

    Public Sub New()
        Kind = ValueFormat.NTFileTime
    End Sub

    Public Property RawValue As Object Implements ITimestampCodec.RawValue
    Public Property State As ConversionStatus Implements ITimestampCodec.State
    Public Property Kind As ValueFormat Implements ITimestampCodec.Kind
    Public Property Timestamp As Date Implements ITimestampCodec.Timestamp

    Public Sub AssignSeconds(ByVal value As Object) Implements ITimestampCodec.AssignSeconds
        Decode(CLng(value))
    End Sub

    Public Sub AssignTimestamp(ByVal inputDateTime As Date, ByVal zoneUtility As TimeConverter) Implements ITimestampCodec.AssignDate
        RawValue = Encode(inputDateTime, zoneUtility)
    End Sub

    Private Sub Decode(ByVal value As Long)
        Dim epoch As New Date(1601, 01, 01, 0, 0, 0, DateTimeKind.Utc)

        Try
            State = ConversionStatus.Success
            ' For example, 864000000000 ticks lands one day after the epoch. A result beyond
            ' DateTime's range throws, and Timestamp then keeps its earlier value.
            Timestamp = epoch.AddTicks(value)
        Catch
            State = ConversionStatus.Unknown
        End Try
    End Sub

    Private Function Encode(ByVal inputDateTime As Date, ByVal zoneUtility As TimeConverter) As Long
        Dim epoch As New Date(1601, 01, 01, 0, 0, 0, DateTimeKind.Utc)

        Try
            inputDateTime = zoneUtility.Apply(inputDateTime)
            Dim span As TimeSpan = inputDateTime - epoch

            State = ConversionStatus.Success
            Return span.Ticks
        Catch
            State = ConversionStatus.Unknown
        End Try

        ' This line is reached only after a failure, including a Nothing converter. RawValue then
        ' becomes 0 and State Unknown.
        Return 0
    End Function

End Class
