''' <summary>
''' Converts between a Date and a count of seconds since 1 January 1904. ToValue reads the count as
''' a Double into _moment, and Record writes the count back as an Int64 payload; each direction sets
''' _status. Record ignores the time zone it is given, so no UTC conversion happens in either
''' direction and the epoch has Unspecified kind.
''' </summary>
Friend NotInheritable Class MacDateField
    Implements IRecordEntry

    ' Value is a count of seconds since 1 January 1904

    Private _payload As Object
    Private _status As ParseStatus
    Private _info As ValueKind
    Private _moment As Date

    Public Sub New()
        SetInfo(ValueKind.NILong)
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

#Region "Encoder/Decoder"
    Public Sub ToValue(seconds As Object) Implements IRecordEntry.SetValue
        SecondsToValue(CType(seconds, Double))
    End Sub

    Public Sub Record(value As Date, timeZone As TimeZoneWrapper) Implements IRecordEntry.Record
        SetPayload(FromDateToSeconds(value))
    End Sub
#End Region

#Region "Translators"
    Private Sub SecondsToValue(seconds As Double)
        Dim epoch As Date = New Date(1904, 1, 1, 0, 0, 0)
        Try
            ' Success is set before AddSeconds runs. If the sum falls outside the Date range,
            ' AddSeconds throws and the Catch resets the status to Failed, leaving _moment
            ' unchanged. For example, 86400 gives 2 January 1904.
            _status = ParseStatus.Success
            _moment = epoch.AddSeconds(seconds)
        Catch
            _status = ParseStatus.Failed
        End Try
    End Sub

    Private Function FromDateToSeconds(value As Date) As Int64
        Dim seconds As Int64
        Dim ts As TimeSpan
        Dim epoch As Date = New Date(1904, 1, 1, 0, 0, 0)
        Try
            ts = value - epoch
            ' CLng rounds to the nearest whole second, with halves going to even, so 1.5 becomes 2
            ' and 2.5 also becomes 2.
            seconds = CLng(ts.TotalSeconds)
            _status = ParseStatus.Success
        Catch
            _status = ParseStatus.Failed
        End Try
        Return seconds
    End Function
#End Region

End Class
