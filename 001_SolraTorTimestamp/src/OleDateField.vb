''' <summary>
''' Converts between a Date and an OLE Automation date, a Double that counts days from 30 December
''' 1899 with the time of day as the fraction. Record first converts the Date to UTC with the given
''' time zone and fails any date before year 100. ToValue decodes the Double without converting time
''' zones back. Each direction reports its outcome through _status instead of throwing.
''' </summary>
Friend NotInheritable Class OleDateField
    Implements IRecordEntry

    Private ReadOnly _minimumDate As Date = New Date(100, 1, 1)
    Private _payload As Object
    Private _status As ParseStatus
    Private _info As ValueKind
    Private _moment As Date

    Public Sub New()
        SetInfo(ValueKind.OADate)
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
    Public Sub ToValue(oaDate As Object) Implements IRecordEntry.SetValue
        OADateToValue(CType(oaDate, Double))
    End Sub

    Public Sub Record(value As Date, timeZone As TimeZoneWrapper) Implements IRecordEntry.Record
        SetPayload(FromDateToOADate(value, timeZone))
    End Sub
#End Region

#Region "OADate Translators"
    Private Sub OADateToValue(oaDate As Double)
        Try
            ' Values below -657434 are marked Failed without calling FromOADate; values that are
            ' too large still reach it and fail through the Catch. For example, 1.5 gives noon on
            ' 31 December 1899.
            If (oaDate < -657434) Then
                _status = ParseStatus.Failed
                Exit Sub
            End If

            _status = ParseStatus.Success
            _moment = Date.FromOADate(oaDate)
        Catch
            _status = ParseStatus.Failed
        End Try

    End Sub

    Private Function FromDateToOADate(value As Date, timeZone As TimeZoneWrapper) As Double
        Dim oaDate As Double
        Try
            'Convert time to UTC
            value = timeZone.ConvertToUtc(value)

            'Check minimum date
            If value < _minimumDate Then
                _status = ParseStatus.Failed
                ' On failure the returned payload is 0, the Double default, so callers must check
                ' GetStatus to tell it apart from a real date.
                Return oaDate
            End If

            oaDate = value.ToOADate
            _status = ParseStatus.Success

        Catch
            _status = ParseStatus.Failed
        End Try

        Return oaDate

    End Function
#End Region

End Class
