''' <summary>
''' Decodes and encodes an Int64 count of microseconds since 1601-01-01 UTC. Both directions report
''' their outcome through _status.
''' </summary>
Friend NotInheritable Class FileTimeField
    Implements IRecordEntry

    ' Value is a count of microseconds since 1 January 1601 (UTC)

    Private _payload As Object
    Private _status As ParseStatus
    Private _info As ValueKind
    Private _moment As Date

    Public Sub New()
        SetInfo(ValueKind.UnixEpoch)
    End Sub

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
#End Region

#Region "Encode"
    ''' <summary>
    ''' Converts the microsecond count to Date
    ''' </summary>
    ''' <param name="microseconds"></param>
    Public Sub ToValue(microseconds As Object) Implements IRecordEntry.SetValue
        MicrosecondsToValue(CLng(microseconds))
    End Sub

    ''' <summary>
    ''' Converts Date to the microsecond count, using the given time zone
    ''' </summary>
    ''' <param name="value"></param>
    Public Sub Record(value As Date, timeZone As TimeZoneWrapper) Implements IRecordEntry.Record
        SetPayload(FromDateToMicroseconds(value, timeZone))
    End Sub
#End Region

#Region "Translators"

    ''' <summary>
    ''' Convert a count of microseconds since 1601 to a date
    ''' </summary>
    ''' <param name="microseconds"></param>
    Private Sub MicrosecondsToValue(microseconds As Int64)
        Dim epoch As Date = New Date(1601, 1, 1, 0, 0, 0, DateTimeKind.Utc)
        ' Example: 1,000,000 µs times 10 gives 10,000,000 ticks of 100 ns, which is one second
        ' after the epoch.
        Try
            'Convert microseconds to ticks and add to the epoch
            Dim ticks As Int64 = (microseconds * 10)
            _status = ParseStatus.Success
            ' A result outside the Date range makes AddTicks throw. The Catch then replaces the
            ' Success set above with Failed, and _moment keeps its old value.
            _moment = epoch.AddTicks(ticks)
        Catch
            _status = ParseStatus.Failed
        End Try
    End Sub


    ''' <summary>
    ''' Convert date to a count of microseconds since 1601
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    Private Function FromDateToMicroseconds(value As Date, timeZone As TimeZoneWrapper) As Int64
        Dim value64 As Int64
        Dim ts As TimeSpan
        Dim epoch As Date = New Date(1601, 1, 1, 0, 0, 0, DateTimeKind.Utc)
        Try
            ' The date is moved to UTC first because the epoch is UTC. Subtracting in another zone
            ' would shift the count by the zone offset.
            value = timeZone.ConvertToUtc(value)

            'Convert time to ticks and calculate microseconds
            ts = value.Subtract(epoch)
            ' Integer division drops sub-microsecond ticks, truncating toward zero. Dates before
            ' 1601 give a negative count.
            value64 = ts.Ticks \ 10

            _status = ParseStatus.Success
        Catch
            _status = ParseStatus.Failed
        End Try
        ' On failure value64 is still 0, which stands for the epoch itself, so callers must check
        ' the status.
        Return value64
    End Function


#End Region

End Class
