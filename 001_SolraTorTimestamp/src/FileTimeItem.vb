''' <summary>
''' Converts between a DateTime and a signed 64-bit count of 100-nanosecond ticks since 1601-01-01
''' UTC. Decode turns a numeric payload into the moment. Record converts a local time to UTC through
''' the time-zone wrapper and stores the tick count as the payload. Each conversion records success
''' or failure in the status, which callers read after the call.
''' </summary>
Friend NotInheritable Class FileTimeItem
    Implements IRecordEntry

    Private _payload As Object
    Private _status As ParseStatus
    Private _kind As ValueKind
    Private _moment As DateTime

#Region "ctor"
    Public Sub New()
        SetInfo(ValueKind.FileTimeTicks)
    End Sub
#End Region

#Region "Properties"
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
        Return _kind
    End Function

    Public Sub SetInfo(value As ValueKind) Implements IRecordEntry.SetInfo
        _kind = value
    End Sub

    Public Function GetMoment() As DateTime Implements IRecordEntry.GetMoment
        Return _moment
    End Function

    Public Sub SetMoment(value As DateTime) Implements IRecordEntry.SetMoment
        _moment = value
    End Sub
#End Region

#Region "Methods"
    Public Sub Decode(value As Object) Implements IRecordEntry.SetValue
        ' CLng runs outside the Try, so a payload that cannot convert to Long throws to the
        ' caller.
        DecodeTicks(CLng(value))
    End Sub

    Public Sub Record(value As DateTime, timeZone As TimeZoneWrapper) Implements IRecordEntry.Record
        SetPayload(EncodeTicks(value, timeZone))
    End Sub

    Private Sub DecodeTicks(ticks As Long)
        Dim epoch As New DateTime(1601, 1, 1, 0, 0, 0, DateTimeKind.Utc)
        Try
            ' Status goes Valid first so that an out-of-range AddTicks flips it to Invalid, and
            ' the moment then keeps its previous value. Example: 864000000000 ticks gives
            ' 1601-01-02 00:00 UTC.
            _status = ParseStatus.Valid
            _moment = epoch.AddTicks(ticks)
        Catch ex As Exception
            _status = ParseStatus.Invalid
        End Try
    End Sub

    Private Function EncodeTicks(value As DateTime, timeZone As TimeZoneWrapper) As Long
        Dim result As Long
        Dim span As TimeSpan
        Dim epoch As New DateTime(1601, 1, 1, 0, 0, 0, DateTimeKind.Utc)
        Try
            value = timeZone.ConvertToUtc(value)
            span = value - epoch
            result = span.Ticks
            _status = ParseStatus.Valid
        Catch ex As Exception
            _status = ParseStatus.Invalid
        End Try
        ' On failure the result stays 0, so the payload becomes 0 alongside an Invalid status.
        Return result
    End Function
#End Region

End Class
