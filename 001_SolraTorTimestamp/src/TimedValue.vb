''' <summary>
''' Stores a timestamp as seconds counted from a fixed UTC reference instant and converts in both
''' directions. [Set] (IRecordEntry.SetValue) runs the value through CDbl outside any Try, so a
''' non-numeric value throws to the caller; it then adds that many seconds to the reference to fill
''' the moment, so 90 gives the reference plus 1 minute 30 seconds. Record converts the date to UTC
''' through the TimeZoneWrapper, subtracts the reference and stores the seconds as payload. Both
''' mark the status Valid first and switch it to Invalid if the conversion throws, and Record then
''' stores 0. The constructor sets the kind to Timestamp.
''' </summary>
Friend NotInheritable Class TimedValue
    Implements IRecordEntry

    Private ts_value As Object
    Private ts_status As ParseStatus
    Private ts_info As ValueKind
    Private ts_date As DateTime

    Public Sub New()
        Me.SetInfo(ValueKind.Timestamp)
    End Sub

    Public Function GetPayload() As Object Implements IRecordEntry.GetPayload
        Return Me.ts_value
    End Function

    Public Sub SetPayload(value As Object) Implements IRecordEntry.SetPayload
        Me.ts_value = value
    End Sub

    Public Function GetStatus() As ParseStatus Implements IRecordEntry.GetStatus
        Return Me.ts_status
    End Function

    Public Sub SetStatus(value As ParseStatus) Implements IRecordEntry.SetStatus
        Me.ts_status = value
    End Sub

    Public Function GetInfo() As ValueKind Implements IRecordEntry.GetInfo
        Return Me.ts_info
    End Function

    Public Sub SetInfo(value As ValueKind) Implements IRecordEntry.SetInfo
        Me.ts_info = value
    End Sub

    Public Function GetMoment() As DateTime Implements IRecordEntry.GetMoment
        Return Me.ts_date
    End Function

    Public Sub SetMoment(value As DateTime) Implements IRecordEntry.SetMoment
        Me.ts_date = value
    End Sub

    Public Sub [Set](value As Object) Implements IRecordEntry.SetValue
        Me.[Set](CDbl(value))
    End Sub

    Public Sub Record([date] As DateTime, timeZone As TimeZoneWrapper) Implements IRecordEntry.Record
        Me.SetPayload(Me.[Get]([date], timeZone))
    End Sub

    Private Sub [Set](value As Double)
        Dim t As DateTime = New DateTime(2001, 1, 1, 0, 0, 0, DateTimeKind.Utc)
        Try
            Me.ts_status = ParseStatus.Valid
            Me.ts_date = t.AddSeconds(value)
        Catch ex As Exception
            Me.ts_status = ParseStatus.Invalid
        End Try
    End Sub

    Private Function [Get]([date] As DateTime, timeZone As TimeZoneWrapper) As Double
        Dim seconds As Double
        Dim ts As TimeSpan
        Dim t As DateTime = New DateTime(2001, 1, 1, 0, 0, 0, DateTimeKind.Utc)
        Try
            [date] = timeZone.ConvertToUtc([date])
            ts = [date] - t
            seconds = ts.TotalSeconds
            Me.ts_status = ParseStatus.Valid
        Catch ex As Exception
            Me.ts_status = ParseStatus.Invalid
        End Try
        Return seconds
    End Function
End Class
