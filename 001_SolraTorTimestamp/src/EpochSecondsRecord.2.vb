''' <summary>
''' Converts between Date values and a Double count of seconds since 2001-01-01 00:00:00 UTC.
''' AssignSeconds accepts anything CDbl accepts and adds it to that origin, so 86400 gives
''' 2001-01-02 00:00:00 UTC. State becomes UTCTime, or Undefined if AddSeconds throws because the
''' result is outside the Date range; in that case Timestamp keeps its old value. AssignDate runs
''' the date through the TimeConverter, subtracts the origin by ticks regardless of Kind (01:00 on
''' the origin day gives 3600), and stores the Double in RawValue, which is 0 when conversion fails.
''' </summary>
Friend NotInheritable Class EpochSecondsRecord
    Implements ITimestampCodec

    Private m_oRawValue As Object
    Private m_eState As ConversionStatus
    Private m_eKind As ValueFormat
    Private m_dtValue As Date


    Public Sub New()
        Me.Kind = ValueFormat.MacAbsoluteTime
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
        Me.SetSeconds(CDbl(oValue))
    End Sub

    Public Sub EncodeTimestamp(dtValue As Date, oConverter As TimeConverter) Implements ITimestampCodec.AssignDate
        Me.RawValue = Me.SecondsFromDate(dtValue, oConverter)
    End Sub

#Region "Set UTC Values"
    Private Sub SetSeconds(dSeconds As Double)

        Dim sorigin As New Date(2001, 1, 1, 0, 0, 0, DateTimeKind.Utc)

        Try
            Me.m_eState = ConversionStatus.UTCTime
            Me.m_dtValue = sorigin.AddSeconds(dSeconds)
        Catch ex As Exception
            Me.m_eState = ConversionStatus.Undefined
        End Try

    End Sub

    Private Function SecondsFromDate(dtValue As Date, oConverter As TimeConverter) As Double
        Dim dSeconds As Double
        Dim sSpan As TimeSpan
        Dim sorigin As New Date(2001, 1, 1, 0, 0, 0, DateTimeKind.Utc)

        Try
            dtValue = oConverter.Apply(dtValue)
            sSpan = dtValue - sorigin
            dSeconds = sSpan.TotalSeconds
            Me.m_eState = ConversionStatus.UTCTime
        Catch ex As Exception
            Me.m_eState = ConversionStatus.Undefined
        End Try

        Return dSeconds
    End Function
#End Region

End Class
