''' <summary>
''' Date entry whose payload is a count of seconds since 1904-01-01 00:00 UTC, not since 1970.
''' </summary>
Friend NotInheritable Class DateCell
    Implements IRecordEntry

    ''' <summary>
    ''' Payload.
    ''' </summary>
    Private _payload As Object

    ''' <summary>
    ''' Result of the last conversion.
    ''' </summary>
    Private _status As ParseStatus

    ''' <summary>
    ''' Value kind.
    ''' </summary>
    Private _info As ValueKind

    ''' <summary>
    ''' Date time.
    ''' </summary>
    Private _moment As Date

    Public Sub New()
        ' Every new cell reports the DateTime kind until SetInfo changes it.
        SetInfo(ValueKind.DateTime)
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

    Public Function GetMoment() As Date Implements IRecordEntry.GetMoment
        Return _moment
    End Function

    Public Sub SetMoment(value As Date) Implements IRecordEntry.SetMoment
        _moment = value
    End Sub

    Public Sub SetSeconds(seconds As Object) Implements IRecordEntry.SetValue
        ' CDbl runs before the private overload's Try, so a non-numeric argument throws here
        ' instead of setting Failed.
        SetSeconds(CDbl(seconds))
    End Sub

    ''' <summary>
    ''' Stores the seconds since 1904 of a date time as payload.
    ''' </summary>
    ''' <param name="dateTime">Date time.</param>
    ''' <param name="timeZone">Time zone data.</param>
    Public Sub Record(dateTime As Date, timeZone As TimeZoneWrapper) Implements IRecordEntry.Record
        ' GetSeconds also overwrites _status, so after this call the status reflects this
        ' conversion.
        SetPayload(GetSeconds(dateTime, timeZone))
    End Sub

    ''' <summary>
    ''' Sets the moment from seconds since 1904.
    ''' </summary>
    ''' <param name="seconds">Seconds since 1904.</param>
    Private Sub SetSeconds(seconds As Double)
        ' The same 1904 UTC epoch as GetSeconds. For example, 86400 gives 1904-01-02 00:00 UTC.
        Dim zero As New DateTime(1904, 1, 1, 0, 0, 0, DateTimeKind.Utc)

        Try
            ' Succeeded is set first. If AddSeconds throws (out of range or NaN), it flips to
            ' Failed and _moment keeps its previous value.
            _status = ParseStatus.Succeeded
            _moment = zero.AddSeconds(seconds)
        Catch
            _status = ParseStatus.Failed
        End Try
    End Sub

    ''' <summary>
    ''' Gets the seconds since 1904 from date time.
    ''' </summary>
    ''' <param name="dateTime">Date time.</param>
    ''' <param name="timeZone">Time zone data.</param>
    ''' <returns>Seconds since 1904.</returns>
    Private Function GetSeconds(dateTime As Date, timeZone As TimeZoneWrapper) As Long
        Dim seconds As Long
        Dim zero = New Date(1904, 1, 1, 0, 0, 0, DateTimeKind.Utc)

        Try
            ' Converting to UTC before subtracting matters because DateTime subtraction ignores
            ' Kind.
            Dim d = timeZone.ConvertToUtc(dateTime)
            Dim s = d - zero
            ' CLng rounds to the nearest whole second. For example, 1904-01-02 00:00 UTC gives
            ' 86400.
            seconds = CLng(s.TotalSeconds)
            _status = ParseStatus.Succeeded
        Catch
            _status = ParseStatus.Failed
        End Try

        ' On failure the result is 0, which is the epoch itself, so callers must check the status.
        Return seconds
    End Function

End Class
