''' <summary>
''' Holds one timestamp value and converts between a Date and a count of seconds since 1980-01-06
''' 00:00 UTC. Record converts the moment to UTC through the given zone, adds a count from
''' ValueCounter.CountMatches rounded up, and stores the result as the payload. Decode works the
''' other way: it subtracts a count found with rounding down and stores the moment. Both directions
''' set the status, and callers read it afterwards to decide whether the value is usable.
''' </summary>
Friend NotInheritable Class EncodedTimestamp
    Implements IRecordEntry

    Private m_payload As Object
    Private m_status As ParseStatus
    Private m_info As ValueKind
    Private m_moment As Date

    Public Sub New()
        ' Every new instance reports the kind microseconds_49, which EntryBuilder.IsAvailable
        ' accepts for both hex formats and for Numeric.
        SetInfo(ValueKind.microseconds_49)
    End Sub

    Public Function GetPayload() As Object Implements IRecordEntry.GetPayload
        Return m_payload
    End Function

    Public Sub SetPayload(ByVal value As Object) Implements IRecordEntry.SetPayload
        m_payload = value
    End Sub

    Public Function GetStatus() As ParseStatus Implements IRecordEntry.GetStatus
        Return m_status
    End Function

    Public Sub SetStatus(ByVal value As ParseStatus) Implements IRecordEntry.SetStatus
        m_status = value
    End Sub

    Public Function GetInfo() As ValueKind Implements IRecordEntry.GetInfo
        Return m_info
    End Function

    Public Sub SetInfo(ByVal value As ValueKind) Implements IRecordEntry.SetInfo
        m_info = value
    End Sub

    Public Function GetMoment() As Date Implements IRecordEntry.GetMoment
        Return m_moment
    End Function

    Public Sub SetMoment(ByVal value As Date) Implements IRecordEntry.SetMoment
        m_moment = value
    End Sub

    Public Sub Decode(ByVal value As Object) Implements IRecordEntry.SetValue
        ' A value that CDbl cannot convert raises out of this method before any status is set.
        DecodeSeconds(CDbl(value))
    End Sub

    Public Sub Record(ByVal moment As Date, ByVal zone As TimeZoneWrapper) Implements IRecordEntry.Record
        SetPayload(EncodeSeconds(moment, zone))
    End Sub

    Private Sub DecodeSeconds(ByVal seconds As Double)
        ' Negative input marks the value Invalid and leaves the previous moment in place.
        If seconds < 0 Then
            m_status = ParseStatus.Invalid
            Return
        End If
        Dim utcSeconds As Double
        ' For example, if CountMatches returned 18 for 1,000,000,000, the moment would be the
        ' epoch plus 999,999,982 seconds.
        Dim leapSeconds As Integer = ValueCounter.CountMatches(seconds, RoundMode.Down)
        utcSeconds = seconds - leapSeconds
        Dim epoch As New Date(1980, 1, 6, 0, 0, 0, DateTimeKind.Utc)
        Try
            ' Valid is set before AddSeconds so that a result past Date.MaxValue, which throws, is
            ' switched back to Invalid by the Catch.
            m_status = ParseStatus.Valid
            m_moment = epoch.AddSeconds(utcSeconds)
        Catch ex As Exception
            m_status = ParseStatus.Invalid
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 with status Invalid for moments before the epoch. If the zone conversion throws,
    ''' seconds still holds its default of 0.
    ''' </summary>
    Private Function EncodeSeconds(ByVal moment As Date, ByVal zone As TimeZoneWrapper) As Long
        Dim seconds As Long
        Dim epoch As New Date(1980, 1, 6, 0, 0, 0, DateTimeKind.Utc)
        Try
            moment = zone.ConvertToUtc(moment)
            If Date.Compare(moment, epoch) < 0 Then
                m_status = ParseStatus.Invalid
                Return 0L
            End If
            ' CLng rounds half to even, so fractional seconds are lost: 90.5 becomes 90 and 91.5
            ' becomes 92.
            seconds = CLng((moment - epoch).TotalSeconds)
            ' This uses RoundMode.Up, while DecodeSeconds uses RoundMode.Down for the reverse
            ' step, so the two must be changed together.
            Dim leapSeconds As Integer = ValueCounter.CountMatches(seconds, RoundMode.Up)
            seconds = seconds + leapSeconds
            m_status = ParseStatus.Valid
        Catch ex As Exception
            m_status = ParseStatus.Invalid
        End Try
        Return seconds
    End Function

End Class
