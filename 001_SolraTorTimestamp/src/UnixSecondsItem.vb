''' <summary>
''' Converts between a DateTime and seconds since 1970-01-01 UTC. The kind passed to the constructor
''' decides whether Record stores whole seconds as a Long (UnixSeconds) or fractional seconds as a
''' Double (UnixSecondsDecimal). Decode accepts any payload that CDbl can convert, and both
''' directions report failure through the status.
''' </summary>
Friend NotInheritable Class UnixSecondsItem
    Implements IRecordEntry

    Private _payload As Object
    Private _status As ParseStatus
    Private _kind As ValueKind
    Private _moment As DateTime

#Region "ctor"
    Public Sub New(kind As ValueKind)
        SetInfo(kind)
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
        ' CDbl runs outside the Try, so an unconvertible payload throws to the caller.
        DecodeSeconds(CDbl(value))
    End Sub

    Public Sub Record(value As DateTime, timeZone As TimeZoneWrapper) Implements IRecordEntry.Record
        SetPayload(EncodeSeconds(value, timeZone))
    End Sub

    Private Sub DecodeSeconds(seconds As Double)
        Dim epoch As New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
        Try
            _status = ParseStatus.Valid
            ' Example: 86400.5 gives 1970-01-02 00:00:00.5 UTC. On overflow the status flips to
            ' Invalid and the moment keeps its old value.
            _moment = epoch.AddSeconds(seconds)
        Catch ex As Exception
            _status = ParseStatus.Invalid
        End Try
    End Sub

    Private Function EncodeSeconds(value As DateTime, timeZone As TimeZoneWrapper) As Object
        Dim epoch As DateTime
        Dim span As TimeSpan
        Try
            epoch = New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
            ' Converting first makes the subtraction, which ignores DateTime.Kind, measure from
            ' the UTC epoch.
            value = timeZone.ConvertToUtc(value)
            span = value - epoch
            If GetInfo() = ValueKind.UnixSeconds Then
                _status = ParseStatus.Valid
                ' CLng rounds to the nearest whole number, with ties going to the even one: 1.5
                ' becomes 2 and 2.5 becomes 2. Dates before 1970 give negative values.
                Return CLng(span.TotalSeconds)
            ElseIf GetInfo() = ValueKind.UnixSecondsDecimal Then
                _status = ParseStatus.Valid
                Return span.TotalSeconds
            End If
        Catch ex As Exception
            _status = ParseStatus.Invalid
        End Try
        ' Reached after an exception or when the kind is neither of the two. In the second case
        ' the status keeps its earlier value.
        Return Nothing
    End Function
#End Region

End Class
