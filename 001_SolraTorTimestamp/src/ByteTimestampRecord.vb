''' <summary>
''' Stores a timestamp that converts between a DateTime and a six-byte form: the year as an offset
''' from 1970, then month, day, hour, minute and second. Parse casts its value to a byte array and
''' decodes it into the moment. Record encodes a DateTime into bytes and stores their string form as
''' the payload. Both paths set the status to Valid or Invalid, and the constructor starts the info
''' kind at milliseconds_50.
''' </summary>
Friend NotInheritable Class ByteTimestampRecord
  Implements IRecordEntry

  Private payload As Object
  Private status As ParseStatus
  Private info As ValueKind
  Private moment As DateTime
  Private offset As TimeSpan
  Private enabled As Boolean

  Public Sub New()
    SetInfo(ValueKind.milliseconds_50)
  End Sub

  Public Function GetPayload() As Object Implements IRecordEntry.GetPayload
    Return payload
  End Function

  Public Sub SetPayload(ByVal value As Object) Implements IRecordEntry.SetPayload
    payload = value
  End Sub

  Public Function GetStatus() As ParseStatus Implements IRecordEntry.GetStatus
    Return status
  End Function

  Public Sub SetStatus(ByVal value As ParseStatus) Implements IRecordEntry.SetStatus
    status = value
  End Sub

  Public Function GetInfo() As ValueKind Implements IRecordEntry.GetInfo
    Return info
  End Function

  Public Sub SetInfo(ByVal value As ValueKind) Implements IRecordEntry.SetInfo
    info = value
  End Sub

  Public Function GetMoment() As DateTime Implements IRecordEntry.GetMoment
    Return moment
  End Function

  Public Sub SetMoment(ByVal value As DateTime) Implements IRecordEntry.SetMoment
    moment = value
  End Sub

  Public Function GetOffset() As TimeSpan
    Return offset
  End Function

  Public Sub SetOffset(ByVal value As TimeSpan)
    offset = value
  End Sub

  Public Function GetEnabled() As Boolean
    Return enabled
  End Function

  Public Sub SetEnabled(ByVal value As Boolean)
    enabled = value
  End Sub

  Public Sub Parse(ByVal value As Object) Implements IRecordEntry.SetValue
    Call ParseBytes(DirectCast(value, Byte()))
  End Sub

  Public Sub Record(ByVal value As DateTime, ByVal timeZone As TimeZoneWrapper) Implements IRecordEntry.Record
    Call SetPayload(FormatBytes(value, timeZone))
  End Sub

  Private Sub ParseBytes(ByVal value As Byte())
    Try
      ' Byte 0 holds the year minus 1970, so only years 1970 through 2225 fit; for example, bytes
      ' 54, 3, 5, 10, 20, 30 decode to 5 March 2024 10:20:30.
      Dim year As Integer = value(0) + 1970
      Dim month As Byte = value(1)
      Dim day As Byte = value(2)
      Dim hour As Integer = value(3)
      Dim minute As Integer = value(4)
      Dim second As Integer = value(5)
      Dim result As New DateTime(year, month, day, hour, minute, second)
      Me.status = ParseStatus.Valid
      Me.moment = result
    Catch ex As Exception
      Me.status = ParseStatus.Invalid
    End Try
  End Sub

  Private Function FormatBytes(ByVal value As DateTime, ByVal timeZone As TimeZoneWrapper) As String
    Dim val As Byte() = New Byte(5) {}

    Try
      val(0) = CByte(value.Year - 1970)
      val(1) = CByte(value.Month)
      val(2) = CByte(value.Day)
      val(3) = CByte(value.Hour)
      val(4) = CByte(value.Minute)
      val(5) = CByte(value.Second)
      Me.status = ParseStatus.Valid
    Catch ex As Exception
      Me.status = ParseStatus.Invalid
    End Try

    Return RENLAVO.Utilities.BitConverter.ToString(val)
  End Function

End Class
