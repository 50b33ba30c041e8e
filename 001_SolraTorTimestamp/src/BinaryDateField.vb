''' <summary>
''' Converts between a Date and a seven-byte UTC timestamp payload, one of several IRecordEntry
''' formats that share the same payload, status, kind and moment fields. Record converts the value
''' to UTC through the zone wrapper and packs it as year in two bytes with the high byte first, then
''' one byte each for month, day, hour, minute and second. For example, 2024 becomes 07 E8 on a
''' little-endian host, since the year bytes from BitConverter are swapped. The result goes through
''' the RENLAVO helper into a string payload. SetValue reverses this into a UTC moment, and Status
''' becomes Absent if the bytes are short or invalid.
''' </summary>
Friend NotInheritable Class BinaryDateField
    Implements IRecordEntry

    Private m_payload As Object
    Private m_status As ParseStatus
    Private m_info As ValueKind
    Private m_moment As Date

    Public Sub New()
        SetInfo(ValueKind.BinaryDateUtc)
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
        Me.SetTo(CType(value, Byte()))
    End Sub

    Public Sub Record(ByVal value As Date, ByVal zone As TimeZoneWrapper) Implements IRecordEntry.Record
        Me.SetPayload(Me.GetInternal(value, zone))
    End Sub

    Private Sub SetTo(ByVal value As Byte())
        Try
            Dim yyyy As Integer = BitConverter.ToInt16(New Byte() {value(1), value(0)}, 0)
            Dim month As Integer = value(2)
            Dim day As Integer = value(3)
            Dim hour As Integer = value(4)
            Dim minute As Integer = value(5)
            Dim second As Integer = value(6)

            Dim dt As System.DateTime = New DateTime(yyyy, month, day, hour, minute, second, DateTimeKind.Utc)
            Me.m_status = ParseStatus.Present
            Me.m_moment = dt
        Catch ex As Exception
            Me.m_status = ParseStatus.Absent
        End Try
    End Sub

    Private Function GetInternal(ByVal v As Date, ByVal zone As TimeZoneWrapper) As String
        Dim timestamp(6) As Byte
        Try
            Dim dt As System.DateTime = zone.ConvertToUtc(v)
            Dim year() As Byte = BitConverter.GetBytes(CShort(dt.Year))
            timestamp(0) = year(1)
            timestamp(1) = year(0)
            timestamp(2) = CByte(dt.Month)
            timestamp(3) = CByte(dt.Day)
            timestamp(4) = CByte(dt.Hour)
            timestamp(5) = CByte(dt.Minute)
            timestamp(6) = CByte(dt.Second)

            Me.m_status = ParseStatus.Present
        Catch ex As Exception
            Me.m_status = ParseStatus.Absent
        End Try

        Return RENLAVO.Utilities.BitConverter.ToString(timestamp)
    End Function

End Class
