''' <summary>
''' Converts between DateTime values and counts of milliseconds since 1970-01-01 UTC. Decode turns a
''' numeric raw value into a UTC moment. Record converts a moment to UTC through the supplied
''' TimeZoneWrapper and stores its distance from the epoch as a Long payload. The status field
''' reports whether the last conversion succeeded.
''' </summary>
Friend NotInheritable Class UnixTimestampField
    Implements IRecordEntry

    Private _payload As Object
    Private _status As ParseStatus
    Private _info As ValueKind
    Private _moment As DateTime

    Public Sub New()
        SetInfo(ValueKind.UnixMilliseconds)
    End Sub

    Public Function GetPayload() As Object Implements IRecordEntry.GetPayload
        Return _payload
    End Function

    Public Sub SetPayload(value As Object) Implements IRecordEntry.SetPayload
        _payload = value
    End Sub

    Public Function GetStatus() As ParseStatus Implements IRecordEntry.GetStatus
        Return _status
    End Function

    Public Sub SetStatus(value As ParseStatus) Implements IRecordEntry.SetStatus
        _status = value
    End Sub

    Public Function GetInfo() As ValueKind Implements IRecordEntry.GetInfo
        Return _info
    End Function

    Public Sub SetInfo(value As ValueKind) Implements IRecordEntry.SetInfo
        _info = value
    End Sub

    Public Function GetMoment() As DateTime Implements IRecordEntry.GetMoment
        Return _moment
    End Function

    Public Sub SetMoment(value As DateTime) Implements IRecordEntry.SetMoment
        _moment = value
    End Sub

    Public Sub Decode(raw As Object) Implements IRecordEntry.SetValue
        ' CDbl runs outside the handler in FromUnixMilliseconds, so a raw value that cannot be
        ' converted throws to the caller.
        FromUnixMilliseconds(CDbl(raw))
    End Sub

    Public Sub Record(moment As DateTime, timeZone As TimeZoneWrapper) Implements IRecordEntry.Record
        SetPayload(ToUnixMilliseconds(moment, timeZone))
    End Sub

    Private Sub FromUnixMilliseconds(milliseconds As Double)
        Dim epoch As New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
        Try
            ' Status is set first. A count outside DateTime's range makes AddMilliseconds throw,
            ' and the Catch then marks Failed and keeps the previous moment. Example: 1000 gives
            ' 1970-01-01 00:00:01 UTC.
            _status = ParseStatus.Success
            _moment = epoch.AddMilliseconds(milliseconds)
        Catch ex As Exception
            _status = ParseStatus.Failed
        End Try
    End Sub

    Private Function ToUnixMilliseconds(moment As DateTime, timeZone As TimeZoneWrapper) As Long
        Dim result As Long
        Dim span As TimeSpan
        Dim epoch As New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
        Try
            moment = timeZone.ConvertToUtc(moment)
            ' The subtraction ignores DateTime.Kind, so the result relies on the conversion above.
            ' CLng rounds any fractional millisecond to the nearest whole number, with ties going
            ' to even.
            span = moment - epoch
            result = CLng(span.TotalMilliseconds)
            _status = ParseStatus.Success
        Catch ex As Exception
            ' On failure, result keeps its default of 0, so Record stores 0 alongside the Failed
            ' status.
            _status = ParseStatus.Failed
        End Try
        Return result
    End Function

End Class
