''' <summary>
''' Converts between a Date and a packed 32-bit DOS-style date word. From the top bit down, the word
''' holds day of week in 3 bits, years since 1900 in 9 bits, month in 4, day in 5, hour in 5 and
''' minute in 6, and seconds are dropped. Record packs the date's own fields, does not use the zone,
''' and accepts only years 1900 to 2411. Friday 2024-03-15 14:30 gives 0xA7C37B9E, whose bytes go
''' through the RENLAVO helper into the payload. SetValue reads the word back without the weekday,
''' and Status becomes Absent on failure with the moment left at Date.MinValue.
''' </summary>
Friend NotInheritable Class DosPackedField
    Implements IRecordEntry

    Private m_payload As Object
    Private m_status As ParseStatus
    Private m_info As ValueKind
    Private m_moment As Date

    Public Sub New()
        SetInfo(ValueKind.DosDate)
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
        Me.SetMoment(Me.FromInternal(CType(value, Byte())))
    End Sub

    Public Sub Record(ByVal value As Date, ByVal zone As TimeZoneWrapper) Implements IRecordEntry.Record
        Me.SetPayload(Me.GetInternal(value))
    End Sub

    Private Function FromInternal(ByVal value As Byte()) As Date
        Try
            Dim v As UInteger = BitConverter.ToUInt32(value, 0)
            Dim yyyy As Integer = 1900 + CInt((v And &H1FF00000UI) >> 20)
            Dim month As Integer = CInt((v And &HF0000UI) >> 16)
            Dim day As Integer = CInt((v And &HF800UI) >> 11)
            Dim hour As Integer = CInt((v And &H7C0UI) >> 6)
            Dim minute As Integer = CInt(v And &H3FUI)
            Me.m_status = ParseStatus.Present
            Return New Date(yyyy, month, day, hour, minute, 0)
        Catch ex As Exception
            Me.m_status = ParseStatus.Absent
            Return Date.MinValue
        End Try
    End Function

    Private Function GetInternal(ByVal v As Date) As String
        Try
            If v.Year < 1900 OrElse v.Year > 2411 Then
                Me.m_status = ParseStatus.Absent
                Return String.Empty
            End If

            Dim ddow As Integer = (CInt(v.DayOfWeek) << 29) And &HE0000000
            Dim yyyy As Integer = ((v.Year - 1900) << 20) And &H1FF00000
            Dim month As Integer = (v.Month << 16) And &HF0000
            Dim day As Integer = (v.Day << 11) And &HF800
            Dim hour As Integer = (v.Hour << 6) And &H7C0
            Dim minute As Integer = v.Minute And &H3F

            Dim bytes() As Byte = BitConverter.GetBytes(ddow Or yyyy Or month Or day Or hour Or minute)
            Me.m_status = ParseStatus.Present
            Return RENLAVO.Utilities.BitConverter.ToString(bytes)
        Catch ex As Exception
            Me.m_status = ParseStatus.Absent
            Return String.Empty
        End Try
    End Function

End Class
