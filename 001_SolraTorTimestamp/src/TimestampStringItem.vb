''' <summary>
''' Parses text into a moment by running TokenParser. When the parse succeeds with kind 0 or 2 and
''' yields a TimestampRecord with a timestamp, that timestamp is read as microseconds since
''' 1970-01-01 UTC. Every other outcome, including exceptions, sets the status Invalid and leaves
''' the moment unchanged. Record always stores Nothing as the payload and marks the status Invalid.
''' </summary>
Friend NotInheritable Class TimestampStringItem
    Implements IRecordEntry

    Private _payload As Object
    Private _status As ParseStatus
    Private _kind As ValueKind
    Private _moment As DateTime

#Region "ctor"
    Public Sub New()
        SetInfo(ValueKind.TimestampString)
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
        ' CStr runs outside the Try, so a payload that cannot convert to String throws to the
        ' caller.
        ParseText(CStr(value))
    End Sub

    Public Sub Record(value As DateTime, timeZone As TimeZoneWrapper) Implements IRecordEntry.Record
        SetPayload(EncodeText(value, timeZone))
    End Sub

    Private Function EncodeText(value As DateTime, timeZone As TimeZoneWrapper) As Object
        SetStatus(ParseStatus.Invalid)
        Return Nothing
    End Function

    Private Sub ParseText(text As String)
        Dim parser As TokenParser
        Dim record As TimestampRecord
        Dim micro As Long?
        Try
            parser = New TokenParser()
            If parser.TryParse(text) Then
                ' Only parser kinds 0 and 2 are accepted. Any other kind is Invalid even when the
                ' text parsed.
                If parser.GetKind() = 0 OrElse parser.GetKind() = 2 Then
                    ' If this conversion throws, the outer Catch turns the failure into Invalid.
                    record = CType(parser.GetToken(), TimestampRecord)
                    If record IsNot Nothing Then
                        micro = record.GetTimestamp()
                        If micro.HasValue Then
                            Try
                                Dim ticks As Long
                                Dim epoch As New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
                                micro = record.GetTimestamp()
                                ' One microsecond is ten ticks. Example: 1500000 becomes 15000000
                                ' ticks, which is 1970-01-01 00:00:01.5 UTC.
                                micro = micro * 10L
                                ticks = micro.Value
                                ' An out-of-range tick count makes AddTicks throw, and the inner
                                ' Catch then sets Invalid without touching the moment.
                                SetMoment(epoch.AddTicks(ticks))
                                ' Status is set only after the moment, so a Valid status always
                                ' comes with a fresh moment.
                                SetStatus(ParseStatus.Valid)
                                Return
                            Catch ex As Exception
                                SetStatus(ParseStatus.Invalid)
                            End Try
                        Else
                            SetStatus(ParseStatus.Invalid)
                        End If
                    Else
                        SetStatus(ParseStatus.Invalid)
                    End If
                Else
                    SetStatus(ParseStatus.Invalid)
                End If
            Else
                SetStatus(ParseStatus.Invalid)
            End If
        Catch ex As Exception
            SetStatus(ParseStatus.Invalid)
        End Try
    End Sub
#End Region

End Class
