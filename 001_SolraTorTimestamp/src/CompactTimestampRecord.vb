''' <summary>
''' Converts between Date values and a seven-byte date layout: a big-endian year in bytes 0–1, then
''' month, day, hour, minute and second at one byte each. AssignSeconds decodes a Byte() into
''' Timestamp and sets State to UTCTime. If any step throws, for example because the array is
''' shorter than seven bytes or the date is impossible, State becomes Undefined and Timestamp keeps
''' its old value. For example, bytes 07 E8 02 1D 0C 00 00 give 2024-02-29 12:00:00 UTC. AssignDate
''' passes the date through the TimeConverter, packs it the same way, and stores the
''' Coding.Utilities.BitConverter.ToString text in RawValue.
''' </summary>
Friend NotInheritable Class CompactTimestampRecord
    Implements ITimestampCodec

    Private m_oRawValue As Object
    Private m_eState As ConversionStatus
    Private m_eKind As ValueFormat
    Private m_dtValue As Date


    Public Sub New()
        Me.Kind = ValueFormat.CompactDateBytes
    End Sub

    Public Property RawValue As Object Implements ITimestampCodec.RawValue
        Get
            Return Me.m_oRawValue
        End Get
        Set(value As Object)
            Me.m_oRawValue = value
        End Set
    End Property

    Public Property State As ConversionStatus Implements ITimestampCodec.State
        Get
            Return Me.m_eState
        End Get
        Set(value As ConversionStatus)
            Me.m_eState = value
        End Set
    End Property

    Public Property Kind As ValueFormat Implements ITimestampCodec.Kind
        Get
            Return Me.m_eKind
        End Get
        Set(value As ValueFormat)
            Me.m_eKind = value
        End Set
    End Property

    Public Property Timestamp As Date Implements ITimestampCodec.Timestamp
        Get
            Return Me.m_dtValue
        End Get
        Set(value As Date)
            Me.m_dtValue = value
        End Set
    End Property

    Public Sub AssignSeconds(oValue As Object) Implements ITimestampCodec.AssignSeconds
        Me.SetBytes(DirectCast(oValue, Byte()))
    End Sub

    Public Sub EncodeTimestamp(dtValue As Date, oConverter As TimeConverter) Implements ITimestampCodec.AssignDate
        Me.RawValue = Me.BytesFromDate(dtValue, oConverter)
    End Sub

    Private Sub SetBytes(abData As Byte())
        Dim iYear, iMonth, iDay As Integer

        Try
            iYear = System.BitConverter.ToInt16(New Byte() {abData(1), abData(0)}, 0)
            iMonth = abData(2)
            iDay = abData(3)

            Dim iHour As Integer = abData(4)
            Dim iMinute As Integer = abData(5)
            Dim iSecond As Integer = abData(6)
            Dim dtValue As New Date(iYear, iMonth, iDay, iHour, iMinute, iSecond, DateTimeKind.Utc)

            Me.m_eState = ConversionStatus.UTCTime
            Me.m_dtValue = dtValue
        Catch ex As Exception
            Me.m_eState = ConversionStatus.Undefined
        End Try

    End Sub

    Private Function BytesFromDate(dtValue As Date, oConverter As TimeConverter) As String
        Dim abYear As Byte()
        Dim abData(6) As Byte

        Try
            dtValue = oConverter.Apply(dtValue)
            abYear = System.BitConverter.GetBytes(CShort(dtValue.Year))

            abData(0) = abYear(1)
            abData(1) = abYear(0)
            abData(2) = CByte(dtValue.Month)
            abData(3) = CByte(dtValue.Day)
            abData(4) = CByte(dtValue.Hour)
            abData(5) = CByte(dtValue.Minute)
            abData(6) = CByte(dtValue.Second)

            Me.m_eState = ConversionStatus.UTCTime
        Catch ex As Exception
            Me.m_eState = ConversionStatus.Undefined
        End Try

        Return Coding.Utilities.BitConverter.ToString(abData)
    End Function
End Class
