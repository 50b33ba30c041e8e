''' <summary>
''' Converts between a DateTime and a 32-bit packed value. From the top bit down, it holds the year
''' minus 2000 in 6 bits, then the month in 4, day 5, hour 5, minute 6 and second 6 bits. Decode
''' reads the first four bytes of a byte array in the machine's byte order. Record packs a DateTime
''' without using the time zone and stores the bytes as a string. Both paths report failure through
''' the status.
''' </summary>
Friend NotInheritable Class PackedDateItem
    Implements IRecordEntry

    Private _payload As Object
    Private _status As ParseStatus
    Private _kind As ValueKind
    Private _moment As DateTime

#Region "ctor"
    Public Sub New()
        SetInfo(ValueKind.PackedDate)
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
        ' DirectCast runs outside the Try, so a payload that is not a byte array throws to the
        ' caller. On any decode failure inside the Try, including fewer than four bytes, the
        ' moment becomes DateTime.MinValue.
        SetMoment(DecodeBytes(DirectCast(value, Byte())))
    End Sub

    Public Sub Record(value As DateTime, timeZone As TimeZoneWrapper) Implements IRecordEntry.Record
        SetPayload(EncodeBytes(value))
    End Sub

    Private Function DecodeBytes(bytes As Byte()) As DateTime
        Dim packed As Integer
        Dim year As Integer
        Dim month As Integer
        Dim result As DateTime
        Try
            packed = BitConverter.ToInt32(bytes, 0)
            ' The Long mask keeps the sign bit of packed from spreading into the shift, so the
            ' year offset stays 0–63 even when the top bit is set.
            year = 2000 + CInt((packed And &HFC000000L) >> 26)
            month = (packed And &H3C00000) >> 22
            Dim day As Integer = (packed And &H3E0000) >> 17
            Dim hour As Integer = (packed And &H1F000) >> 12
            Dim minute As Integer = (packed And &HFC0) >> 6
            Dim second As Integer = packed And &H3F
            _status = ParseStatus.Valid
            ' Values that the bit widths allow but a calendar does not, such as month 0 or 13,
            ' hour 24 or minute 60, make the constructor throw, which sets Invalid.
            result = New DateTime(year, month, day, hour, minute, second)
        Catch ex As Exception
            _status = ParseStatus.Invalid
            result = DateTime.MinValue
        End Try
        Return result
    End Function

    Private Function EncodeBytes(value As DateTime) As String
        Dim result As String
        Try
            ' Six bits hold offsets 0–63, so only the years 2000 to 2063 fit. Example: 2024-03-15
            ' 10:30:45 packs to &H60DEA7AD.
            If value.Year < 2000 OrElse value.Year > 2063 Then
                _status = ParseStatus.Invalid
                result = String.Empty
            Else
                Dim bytes As Byte() = BitConverter.GetBytes(
                    ((value.Year - 2000) << 26 And &HFC000000) Or
                    (value.Month << 22 And &H3C00000) Or
                    (value.Day << 17 And &H3E0000) Or
                    (value.Hour << 12 And &H1F000) Or
                    (value.Minute << 6 And &HFC0) Or
                    (value.Second And &H3F))
                _status = ParseStatus.Valid
                result = RENLAVO.Utilities.BitConverter.ToString(bytes)
            End If
        Catch ex As Exception
            _status = ParseStatus.Invalid
            result = String.Empty
        End Try
        Return result
    End Function
#End Region

End Class
