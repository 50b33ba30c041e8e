''' <summary>
''' Holds one date-time stored as seven BCD bytes: year within the century, month, day, hour,
''' minute, second and a time zone byte. ToValue decodes a byte array into _moment, the UTC offset
''' fields and _status. Record encodes a Date and a time zone into the seven bytes and stores their
''' string form as the payload. Both directions report success or failure only through _status, so
''' callers read GetStatus after each call. The payload set by Record is a String, while ToValue
''' expects a Byte array.
''' </summary>
Friend NotInheritable Class BcdDateTimeField
    Implements IRecordEntry

    Private _payload As Object
    Private _status As ParseStatus
    Private _info As ValueKind
    Private _moment As Date
    Private _utcOffset As TimeSpan
    ''' <summary>
    ''' False when the time zone byte held 255; _utcOffset then keeps whatever it held before and
    ''' does not describe the current value.
    ''' </summary>
    Private _hasUtcOffset As Boolean

    Public Sub New()
        SetInfo(ValueKind.DalPackDateTime)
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

    Public Function GetUtcOffset() As TimeSpan
        Return _utcOffset
    End Function

    Public Sub SetUtcOffset(value As TimeSpan)
        _utcOffset = value
    End Sub

    Public Function GetHasUtcOffset() As Boolean
        Return _hasUtcOffset
    End Function

    Public Sub SetHasUtcOffset(value As Boolean)
        _hasUtcOffset = value
    End Sub
#End Region

#Region "Encode"
    ''' <summary>
    ''' Converts a BCD 7 byte array to Date
    ''' </summary>
    ''' <param name="bytes"></param>
    Public Sub ToValue(bytes As Object) Implements IRecordEntry.SetValue
        ' The cast sits outside the Try in ToDateTime, so a payload that is not a Byte array
        ' throws here instead of setting _status to Failed.
        ToDateTime(CType(bytes, Byte()))
    End Sub

    ''' <summary>
    ''' Converts Date to a BCD 7 byte array, using the given time zone
    ''' </summary>
    ''' <param name="value"></param>
    Public Sub Record(value As Date, timeZone As TimeZoneWrapper) Implements IRecordEntry.Record
        SetPayload(FromDateTime(value, timeZone))
    End Sub

#End Region

#Region "BCD Date Time Translators"

    ''' <summary>
    ''' Convert a BCD 7 byte array to a date
    ''' </summary>
    ''' <param name="bytes"></param>
    Private Sub ToDateTime(bytes As Byte())
        Try
            ' Only two year digits are stored and are pivoted at 91: a decoded 24 becomes 2024 and
            ' a decoded 95 becomes 1995.
            Dim year As Integer = RENLAVO.Utilities.BinaryCodedDecimal.GetValue(bytes(0), True)
            If year < 91 Then
                year += 2000
            Else
                year += 1900
            End If
            Dim month As Integer = RENLAVO.Utilities.BinaryCodedDecimal.GetValue(bytes(1), True)
            Dim day As Integer = RENLAVO.Utilities.BinaryCodedDecimal.GetValue(bytes(2), True)
            Dim hour As Integer = RENLAVO.Utilities.BinaryCodedDecimal.GetValue(bytes(3), True)
            Dim minute As Integer = RENLAVO.Utilities.BinaryCodedDecimal.GetValue(bytes(4), True)
            Dim second As Integer = RENLAVO.Utilities.BinaryCodedDecimal.GetValue(bytes(5), True)

            If bytes(6) = 255 Then  ' Sometimes this is blank, no time zone offset
                SetHasUtcOffset(False)
            Else
                SetHasUtcOffset(True)
                SetUtcOffset(RENLAVO.Utilities.BinaryCodedDecimal.GetTimeZoneOffset(bytes(6), True))
            End If

            ' The Date constructor throws for an impossible date such as month 13 or 31 February,
            ' and an array shorter than seven bytes throws earlier. The Catch marks either case as
            ' Failed and keeps the previous _moment, though the offset fields above may already
            ' have been updated.
            Dim rx As Date = New Date(year, month, day, hour, minute, second)
            _status = ParseStatus.Success
            _moment = rx
        Catch
            _status = ParseStatus.Failed
        End Try
    End Sub


    ''' <summary>
    ''' Convert date to BCD 7 byte array
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    Private Function FromDateTime(value As Date, timeZone As TimeZoneWrapper) As String
        Dim bcd(6) As Byte
        Try
            ' Mod 100 keeps only the last two digits, so 2024 gives 24; ToDateTime restores the
            ' century with its 91 pivot.
            bcd(0) = RENLAVO.Utilities.BinaryCodedDecimal.SetValue(value.Year Mod 100, True)
            bcd(1) = RENLAVO.Utilities.BinaryCodedDecimal.SetValue(value.Month, True)
            bcd(2) = RENLAVO.Utilities.BinaryCodedDecimal.SetValue(value.Day, True)
            bcd(3) = RENLAVO.Utilities.BinaryCodedDecimal.SetValue(value.Hour, True)
            bcd(4) = RENLAVO.Utilities.BinaryCodedDecimal.SetValue(value.Minute, True)
            bcd(5) = RENLAVO.Utilities.BinaryCodedDecimal.SetValue(value.Second, True)
            bcd(6) = RENLAVO.Utilities.BinaryCodedDecimal.SetTimeZoneOffset(value, timeZone.GetTimeZoneInfo(), True)

            _status = ParseStatus.Success
        Catch ex As Exception
            _status = ParseStatus.Failed
        End Try

        ' This runs even when a step above threw, so the string is built from whatever bytes were
        ' set, with the rest still zero.
        Return RENLAVO.Utilities.BitConverter.ToString(bcd)
    End Function


#End Region

End Class
