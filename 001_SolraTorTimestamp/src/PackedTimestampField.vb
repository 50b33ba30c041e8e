''' <summary>
''' Converts between DateTime values and 64-bit Long identifiers whose upper bits count milliseconds
''' from a fixed offset past the Unix epoch. Decode extracts those bits and adds the offset and the
''' Unix epoch to get a UTC moment, rejecting anything earlier than _minimumDate. Record builds an
''' identifier from a moment, filling the bits below the count with fixed flag bits and the moment's
''' millisecond. The status and moment fields report the result of the last call.
''' </summary>
Friend NotInheritable Class PackedTimestampField
    Implements IRecordEntry

    ''' <summary>
    ''' Equals the Unix epoch plus the 1288834974657 ms offset used below. A timestamp part of zero
    ''' therefore decodes to exactly this moment, and anything earlier counts as invalid.
    ''' </summary>
    Private ReadOnly _minimumDate As DateTime = New DateTime(2010, 11, 4, 1, 42, 54, 657)
    Private _payload As Object
    Private _status As ParseStatus
    Private _info As ValueKind
    Private _moment As DateTime

    Public Sub New()
        SetInfo(ValueKind.Snowflake)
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
        Dim timestampPart As Long
        Dim epoch As DateTime
        Try
            Dim value As Long = CLng(raw)
            ' The mask clears the sign bit and the low 22 bits, and the shift leaves the
            ' millisecond count. For example, a value of 4194304 (1 << 22) yields 1 ms past the
            ' offset.
            timestampPart = (value And 9223372036850581504L) >> 22
            epoch = New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
            SetMoment(epoch.AddMilliseconds(CDbl(timestampPart + 1288834974657L)))
            If DateTime.Compare(GetMoment(), _minimumDate) < 0 Then
                SetMoment(DateTime.MinValue)
                SetStatus(ParseStatus.Failed)
            Else
                SetStatus(ParseStatus.Success)
            End If
        Catch ex As Exception
            ' A raw value that CLng cannot convert lands here. The moment is reset to MinValue, as
            ' on the below-minimum path.
            SetStatus(ParseStatus.Failed)
            SetMoment(DateTime.MinValue)
        End Try
    End Sub

    Public Sub Record(moment As DateTime, timeZone As TimeZoneWrapper) Implements IRecordEntry.Record
        Dim epoch As DateTime
        Try
            ' A moment before the offset would give a negative count, so it is refused with a
            ' Nothing payload.
            If DateTime.Compare(moment, _minimumDate) < 0 Then
                SetStatus(ParseStatus.Failed)
                SetPayload(Nothing)
                Return
            End If
            epoch = New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
            Dim span As TimeSpan = moment - epoch
            Dim milliseconds As Long = CLng(span.TotalMilliseconds)
            Dim sequence As Integer = moment.Millisecond
            ' Bits 22 and up hold milliseconds past the offset, bits 17 and 12 are always set, and
            ' the moment's millisecond (0-999) fills the lowest bits. Decode shifts all 22 low
            ' bits away and recovers the millisecond count.
            SetPayload((milliseconds - 1288834974657L) << 22 Or 1 << 17 Or 1 << 12 Or sequence)
            SetStatus(ParseStatus.Success)
        Catch ex As Exception
            SetStatus(ParseStatus.Failed)
        End Try
    End Sub

End Class
