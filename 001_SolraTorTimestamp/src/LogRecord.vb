''' <summary>
''' Holds one record entry: a payload, a parse status, a value kind, a moment, an elapsed span and
''' an enabled flag, with the first four exposed through IRecordEntry. AddData parses incoming text
''' through a WeekStamp into the moment, and Record formats a date through a WeekStamp into the
''' payload. Exceptions from WeekStamp's parse and format calls set the status to Failed instead of
''' reaching the caller. A new record starts with its kind set to milliseconds_625.
''' </summary>
Friend NotInheritable Class LogRecord
    Implements IRecordEntry

    Private _Payload As Object
    Private _Status As ParseStatus
    Private _Info As ValueKind
    Private _Moment As Date
    Private _Elapsed As TimeSpan
    Private _Enabled As Boolean

    Public Sub New()
        Me.SetInfo(ValueKind.milliseconds_625)
    End Sub

#Region " Public Accessors "
    Public Function GetPayload() As Object Implements IRecordEntry.GetPayload
        Return Me._Payload
    End Function

    Public Sub SetPayload(ByVal value As Object) Implements IRecordEntry.SetPayload
        Me._Payload = value
    End Sub

    Public Function GetStatus() As ParseStatus Implements IRecordEntry.GetStatus
        Return Me._Status
    End Function

    Public Sub SetStatus(ByVal value As ParseStatus) Implements IRecordEntry.SetStatus
        Me._Status = value
    End Sub

    Public Function GetInfo() As ValueKind Implements IRecordEntry.GetInfo
        Return Me._Info
    End Function

    Public Sub SetInfo(ByVal value As ValueKind) Implements IRecordEntry.SetInfo
        Me._Info = value
    End Sub

    Public Function GetMoment() As Date Implements IRecordEntry.GetMoment
        Return Me._Moment
    End Function

    Public Sub SetMoment(ByVal value As Date) Implements IRecordEntry.SetMoment
        Me._Moment = value
    End Sub

    Public Function GetElapsed() As TimeSpan
        Return Me._Elapsed
    End Function

    Public Sub SetElapsed(ByVal value As TimeSpan)
        Me._Elapsed = value
    End Sub

    Public Function GetEnabled() As Boolean
        Return Me._Enabled
    End Function

    Public Sub SetEnabled(ByVal value As Boolean)
        Me._Enabled = value
    End Sub
#End Region

#Region " Public Methods "
    Public Sub AddData(ByVal data As Object) Implements IRecordEntry.SetValue
        ' CStr runs outside ParseId's Try block, so data that cannot convert to String throws to
        ' the caller instead of setting the status to Failed.
        Me.ParseId(CStr(data))
    End Sub

    Public Sub Record(ByVal moment As Date, ByVal zone As TimeZoneWrapper) Implements IRecordEntry.Record
        Me.SetPayload(Me.BuildId(moment))
    End Sub
#End Region

#Region " Private Methods "
    Private Sub ParseId(ByVal value As String)
        Try
            Dim bld As New WeekStamp

            bld.Parse(value)

            ' The moment is assigned only after GetWeekDate succeeds, so on failure it keeps its
            ' previous value.
            Me._Moment = bld.GetWeekDate()
            Me._Status = ParseStatus.Valid
        Catch
            Me._Status = ParseStatus.Failed
        End Try
    End Sub

    Private Function BuildId(ByVal data As Date) As String
        Dim bld As New WeekStamp

        Try
            bld.FormatLabel(data)
            Me._Status = ParseStatus.Valid
        Catch
            Me._Status = ParseStatus.Failed
        End Try

        ' GetSource is read even after a failed FormatLabel, so the payload is set either way and
        ' only the status tells a valid result from a failed one.
        Return bld.GetSource()
    End Function
#End Region

End Class
