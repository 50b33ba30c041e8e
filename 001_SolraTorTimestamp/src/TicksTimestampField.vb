''' <summary>
''' Converts between a Date and its count of .NET ticks, stored as a Long payload. Record converts
''' the value to UTC through the zone wrapper before taking its ticks, so the payload always
''' describes a UTC instant. SetValue builds a Date straight from a Long tick count without setting
''' any DateTimeKind. It marks Status as Present before constructing the Date, so a tick count
''' outside the valid Date range raises in the constructor and the handler switches Status to Absent
''' while the previous moment is kept.
''' </summary>
Friend NotInheritable Class TicksTimestampField
    Implements IRecordEntry

    Private m_payload As Object
    Private m_status As ParseStatus
    Private m_info As ValueKind
    Private m_moment As Date

    Public Sub New()
        SetInfo(ValueKind.NetTicks)
    End Sub

    Public Function GetPayload() As Object Implements IRecordEntry.GetPayload
        Return Me.m_payload
    End Function

    Public Sub SetPayload(ByVal value As Object) Implements IRecordEntry.SetPayload
        Me.m_payload = value
    End Sub

    Public Function GetStatus() As ParseStatus Implements IRecordEntry.GetStatus
        Return Me.m_status
    End Function

    Public Sub SetStatus(ByVal value As ParseStatus) Implements IRecordEntry.SetStatus
        Me.m_status = value
    End Sub

    Public Function GetInfo() As ValueKind Implements IRecordEntry.GetInfo
        Return Me.m_info
    End Function

    Public Sub SetInfo(ByVal value As ValueKind) Implements IRecordEntry.SetInfo
        Me.m_info = value
    End Sub

    Public Function GetMoment() As Date Implements IRecordEntry.GetMoment
        Return Me.m_moment
    End Function

    Public Sub SetMoment(ByVal value As Date) Implements IRecordEntry.SetMoment
        Me.m_moment = value
    End Sub

    Public Sub SetTo(ByVal value As Object) Implements IRecordEntry.SetValue
        Me.SetTo(CLng(value))
    End Sub

    Public Sub Record(ByVal value As Date, ByVal zone As TimeZoneWrapper) Implements IRecordEntry.Record
        Me.SetPayload(Me.GetInternal(value, zone))
    End Sub

    Private Sub SetTo(ByVal v As Long)
        Try
            Me.m_status = ParseStatus.Present
            Me.m_moment = New Date(v)
        Catch e As Exception
            Me.m_status = ParseStatus.Absent
        End Try
    End Sub

    Private Function GetInternal(ByVal v As Date, ByVal zone As TimeZoneWrapper) As Long
        Try
            Dim d As Date = zone.ConvertToUtc(v)
            Dim retval As Long = d.Ticks
            Me.m_status = ParseStatus.Present
            Return retval
        Catch e As Exception
            Me.m_status = ParseStatus.Absent
        End Try
    End Function
End Class
