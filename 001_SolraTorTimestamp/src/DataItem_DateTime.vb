' Converts between raw timestamp fields and DateTime values for record entries. BcdTimestamp picks
' its byte layout from the kind passed to its constructor: SetValue decodes a byte array into the
' stored moment, and Record encodes a DateTime into a string payload built by
' RENLAVO.Utilities.BitConverter.ToString. GpsTimestamp does the same with a count of seconds from
' the GPS epoch, 1980-01-06 00:00. No conversion throws from inside its Try block; each one sets
' the status to Valid on success or to None on failure, so callers should check GetStatus after
' every SetValue or Record.
Imports RENLAVO.Utilities

#Region "Conversion Time DataItems"

''' <summary>
''' Date_Diskbased and Date_EEPROM both use six one-byte fields and differ only in the bigEndian
''' flag handed to BinaryCodedDecimal. Date_Flash uses seven bytes, a two-byte year followed by five
''' one-byte fields. For any other kind, SetValue and Record leave the entry untouched.
''' </summary>
Friend NotInheritable Class BcdTimestamp
  Implements IRecordEntry

  Private m_payload As Object
  Private m_status As ParseStatus
  Private m_info As ValueKind
  Private m_moment As DateTime

  Private m_offset As TimeSpan
  Private m_enabled As Boolean

  Public Sub New(ByVal kind As ValueKind)
    Me.SetInfo(kind)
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

  Public Function GetMoment() As DateTime Implements IRecordEntry.GetMoment
    Return Me.m_moment
  End Function

  Public Sub SetMoment(ByVal value As DateTime) Implements IRecordEntry.SetMoment
    Me.m_moment = value
  End Sub

  Public Function GetOffset() As TimeSpan
    Return Me.m_offset
  End Function

  Public Sub SetOffset(ByVal value As TimeSpan)
    Me.m_offset = value
  End Sub

  Public Function GetEnabled() As Boolean
    Return Me.m_enabled
  End Function

  Public Sub SetEnabled(ByVal value As Boolean)
    Me.m_enabled = value
  End Sub

  ''' <summary>
  ''' The CType cast runs before the decoder's Try, so a value that is not a Byte array throws
  ''' InvalidCastException to the caller instead of setting the status to None.
  ''' </summary>
  Public Sub SetValue(ByVal value As Object) Implements IRecordEntry.SetValue
    Select Case Me.GetInfo()
      Case ValueKind.Date_Diskbased
        Me.SetDateFromBinaryCodedDecimal(CType(value, Byte()), False)
      Case ValueKind.Date_Flash
        Me.SetDateFromFlashBytes(CType(value, Byte()))
      Case ValueKind.Date_EEPROM
        Me.SetDateFromBinaryCodedDecimal(CType(value, Byte()), True)
      Case Else
    End Select
  End Sub

  Public Sub Record(ByVal value As DateTime, ByVal timeZone As TimeZoneWrapper) Implements IRecordEntry.Record
    Select Case Me.GetInfo()
      Case ValueKind.Date_Diskbased
        Me.SetPayload(Me.MakeDataItemFromTime_BinaryCodedDecimal_Diskbased(value, timeZone))
      Case ValueKind.Date_Flash
        Me.SetPayload(Me.MakeDataItemFromTime_BinaryCodedDecimal_Flash(value, timeZone))
      Case ValueKind.Date_EEPROM
        Me.SetPayload(Me.MakeDataItemFromTime_BinaryCodedDecimal_EEPROM(value, timeZone))
      Case Else
    End Select
  End Sub

#Region "Private Methods"

  ''' <summary>
  ''' Uses a two-digit year pivot: a decoded 5 becomes 2005 and a decoded 95 becomes 1995. A short
  ''' array or an impossible date such as month 13 lands in the Catch, which sets None and keeps the
  ''' previous m_moment.
  ''' </summary>
  Private Sub SetDateFromBinaryCodedDecimal(ByVal value As Byte(), ByVal bigEndian As Boolean)
    Dim ts_year As Integer
    Try
      ts_year = BinaryCodedDecimal.GetValue(value(0), bigEndian)
      If ts_year < 91 Then
        ts_year = ts_year + 2000
      Else
        ts_year = ts_year + 1900
      End If

      ' month, day, hours, minutes, seconds
      Dim ts_month As Integer = BinaryCodedDecimal.GetValue(value(1), bigEndian)
      Dim ts_day As Integer = BinaryCodedDecimal.GetValue(value(2), bigEndian)
      Dim ts_hours As Integer = BinaryCodedDecimal.GetValue(value(3), bigEndian)
      Dim ts_minutes As Integer = BinaryCodedDecimal.GetValue(value(4), bigEndian)
      Dim ts_seconds As Integer = BinaryCodedDecimal.GetValue(value(5), bigEndian)

      Dim timeStamp As New DateTime(ts_year, ts_month, ts_day, ts_hours, ts_minutes, ts_seconds)

      Me.m_status = ParseStatus.Valid
      Me.m_moment = timeStamp

    Catch
      Me.m_status = ParseStatus.None

    End Try
  End Sub

  Private Sub SetDateFromFlashBytes(ByVal value As Byte())
    Dim ts_year As Integer
    Dim ts_month As Integer
    Dim ts_day As Integer
    Try
      ' The year is a full four-digit BCD value taken from bytes 0 and 1, with no pivot. On a
      ' little-endian host ToInt16 reads byte 0 as the low byte, and the swap restores the
      ' high-byte-first order that the Flash encoder writes.
      ts_year = BinaryCodedDecimal.GetValue(RENLAVO.Utilities.BitConverter.SwapEndian(System.BitConverter.ToInt16(value, 0)))

      ' month, day, hours, minutes, seconds
      ts_month = BinaryCodedDecimal.GetValue(value(2), False)
      ts_day = BinaryCodedDecimal.GetValue(value(3), False)
      Dim ts_hours As Integer = BinaryCodedDecimal.GetValue(value(4), False)
      Dim ts_minutes As Integer = BinaryCodedDecimal.GetValue(value(5), False)
      Dim ts_seconds As Integer = BinaryCodedDecimal.GetValue(value(6), False)

      Dim timeStamp As New DateTime(ts_year, ts_month, ts_day, ts_hours, ts_minutes, ts_seconds)

      Me.m_status = ParseStatus.Valid
      Me.m_moment = timeStamp

    Catch
      Me.m_status = ParseStatus.None

    End Try
  End Sub

  ''' <summary>
  ''' Year Mod 100 keeps only two digits, so 2024 is stored as 24. The decoder's pivot maps years
  ''' back correctly only from 1991 to 2090. A string is returned even when the status is None, with
  ''' any unwritten bytes left as zero.
  ''' </summary>
  Private Function MakeDataItemFromTime_BinaryCodedDecimal_Diskbased(ByVal time As DateTime, ByVal timeZone As TimeZoneWrapper) As String
    Dim raw(5) As Byte

    Try
      raw(0) = BinaryCodedDecimal.SetValue(time.Year Mod 100, False)
      raw(1) = BinaryCodedDecimal.SetValue(time.Month, False)
      raw(2) = BinaryCodedDecimal.SetValue(time.Day, False)
      raw(3) = BinaryCodedDecimal.SetValue(time.Hour, False)
      raw(4) = BinaryCodedDecimal.SetValue(time.Minute, False)
      raw(5) = BinaryCodedDecimal.SetValue(time.Second, False)

      Me.m_status = ParseStatus.Valid
    Catch
      Me.m_status = ParseStatus.None
    End Try

    Return (RENLAVO.Utilities.BitConverter.ToString(raw))
  End Function
  Private Function MakeDataItemFromTime_BinaryCodedDecimal_Flash(ByVal time As DateTime, ByVal timeZone As TimeZoneWrapper) As String
    Dim raw(6) As Byte

    Try
      ' Only the first two bytes of GetBytes are used. On a little-endian host index 1 is the high
      ' byte, so the encoded year is stored high byte first, which is the order
      ' SetDateFromFlashBytes expects.
      Dim BytesYears As Byte() = System.BitConverter.GetBytes(BinaryCodedDecimal.SetValue(time.Year))
      raw(0) = BytesYears(1)
      raw(1) = BytesYears(0)
      raw(2) = BinaryCodedDecimal.SetValue(time.Month, False)
      raw(3) = BinaryCodedDecimal.SetValue(time.Day, False)
      raw(4) = BinaryCodedDecimal.SetValue(time.Hour, False)
      raw(5) = BinaryCodedDecimal.SetValue(time.Minute, False)
      raw(6) = BinaryCodedDecimal.SetValue(time.Second, False)

      Me.m_status = ParseStatus.Valid
    Catch
      Me.m_status = ParseStatus.None
    End Try

    Return (RENLAVO.Utilities.BitConverter.ToString(raw))
  End Function
  ''' <summary>
  ''' Same layout as the disk-based encoder, but every field is passed with bigEndian True, to match
  ''' the Date_EEPROM decode.
  ''' </summary>
  Private Function MakeDataItemFromTime_BinaryCodedDecimal_EEPROM(ByVal time As DateTime, ByVal timeZone As TimeZoneWrapper) As String
    Dim raw(5) As Byte

    Try
      raw(0) = BinaryCodedDecimal.SetValue(time.Year Mod 100, True)
      raw(1) = BinaryCodedDecimal.SetValue(time.Month, True)
      raw(2) = BinaryCodedDecimal.SetValue(time.Day, True)
      raw(3) = BinaryCodedDecimal.SetValue(time.Hour, True)
      raw(4) = BinaryCodedDecimal.SetValue(time.Minute, True)
      raw(5) = BinaryCodedDecimal.SetValue(time.Second, True)

      Me.m_status = ParseStatus.Valid
    Catch
      Me.m_status = ParseStatus.None
    End Try

    Return (RENLAVO.Utilities.BitConverter.ToString(raw))
  End Function

#End Region

End Class

''' <summary>
''' The kind is fixed to GPSTime. The timeZone argument is used only when encoding.
''' </summary>
Friend NotInheritable Class GpsTimestamp
  Implements IRecordEntry

  Private m_payload As Object
  Private m_status As ParseStatus
  Private m_info As ValueKind
  Private m_moment As DateTime

  Public Sub New()
    Me.SetInfo(ValueKind.GPSTime)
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

  Public Function GetMoment() As DateTime Implements IRecordEntry.GetMoment
    Return Me.m_moment
  End Function

  Public Sub SetMoment(ByVal value As DateTime) Implements IRecordEntry.SetMoment
    Me.m_moment = value
  End Sub

  Public Sub SetValue(ByVal value As Object) Implements IRecordEntry.SetValue
    ' CDbl runs outside SetGPSTime's Try, so a non-numeric value throws to the caller.
    SetGPSTime(CDbl(value))
  End Sub

  Public Sub Record(ByVal value As DateTime, ByVal timeZone As TimeZoneWrapper) Implements IRecordEntry.Record
    Me.SetPayload(Me.MakeDataItemFromTime_GPStime(value, timeZone))
  End Sub
  Private Sub SetGPSTime(ByVal value As Double)
    ' Rejects negative counts before any arithmetic, leaving the previous moment unchanged.
    If value < 0 Then
      Me.m_status = ParseStatus.None
      Return
    End If

    Dim gpstimeZero As New DateTime(1980, 1, 6, 0, 0, 0, DateTimeKind.Unspecified)

    Try
      ' The status is set to Valid before AddSeconds is called, so if the result passes
      ' DateTime.MaxValue the Catch overwrites it with None. For example, 86400 gives 1980-01-07
      ' 00:00.
      Me.m_status = ParseStatus.Valid
      Me.m_moment = gpstimeZero.AddSeconds(value)
    Catch
      Me.m_status = ParseStatus.None
    End Try
  End Sub
  Private Function MakeDataItemFromTime_GPStime(ByVal value As DateTime, ByVal timeZone As TimeZoneWrapper) As Long
    Dim gpstime As Long
    Dim gpstimeZero As New DateTime(1980, 1, 6, 0, 0, 0, DateTimeKind.Unspecified)

    Try
      ' The input is converted to UTC through timeZone before it is compared with the epoch. A
      ' moment earlier than the epoch returns 0 with status None.
      value = timeZone.ConvertToUtc(value)

      If value < gpstimeZero Then
        Me.m_status = ParseStatus.None
        Return 0
      End If

      ' CLng rounds fractional seconds to the nearest whole number, with halves going to the even
      ' value, so 1.5 s becomes 2 and 2.5 s becomes 2. If an exception occurs, gpstime keeps its
      ' default of 0.
      gpstime = CLng((value - gpstimeZero).TotalSeconds)
      Me.m_status = ParseStatus.Valid
    Catch
      Me.m_status = ParseStatus.None
    End Try

    Return gpstime
  End Function
End Class

#End Region
