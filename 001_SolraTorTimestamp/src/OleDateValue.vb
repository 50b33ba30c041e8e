''' <summary>
''' Timestamp stored as the number of seconds elapsed since 1601-01-01 00:00:00 UTC.
''' </summary>
Friend NotInheritable Class OleDateValue
    Implements ITimestampCodec

    ''' <summary>
    ''' Holds the seconds value as last stored by AssignDate; AssignSeconds reads its argument
    ''' directly and leaves this field unchanged.
    ''' </summary>
    Private objValue As Object
    Private stateValue As ConversionStatus
    Private kindValue As ValueFormat
    Private dtmValue As Date


#Region " Properties "

    Public Property RawValue As Object Implements ITimestampCodec.RawValue
        Get
            Return Me.objValue
        End Get
        Set(value As Object)
            Me.objValue = value
        End Set
    End Property

    Public Property State As ConversionStatus Implements ITimestampCodec.State
        Get
            Return Me.stateValue
        End Get
        Set(value As ConversionStatus)
            Me.stateValue = value
        End Set
    End Property

    Public Property Kind As ValueFormat Implements ITimestampCodec.Kind
        Get
            Return Me.kindValue
        End Get
        Set(value As ValueFormat)
            Me.kindValue = value
        End Set
    End Property

    ''' <summary>
    ''' UTC
    ''' </summary>
    Public Property Timestamp As Date Implements ITimestampCodec.Timestamp
        Get
            Return Me.dtmValue
        End Get
        Set(value As Date)
            Me.dtmValue = value
        End Set
    End Property

#End Region

    Public Sub New()
        ' Only Kind is set here; State and Timestamp keep their type defaults until an Assign
        ' method runs.
        Me.Kind = ValueFormat.Unknown
    End Sub

    ''' <summary>
    ''' Converts the value, a number of seconds, to the timestamp.
    ''' </summary>
    Public Sub AssignSeconds(value As Object) Implements ITimestampCodec.AssignSeconds
        ' CDbl runs outside SetFromSeconds' Try, so non-numeric input throws to the caller and
        ' leaves State as it was.
        Me.SetFromSeconds(CDbl(value))
    End Sub

    ''' <summary>
    ''' Stores the date as the number of seconds since the epoch.
    ''' </summary>
    Public Sub AssignDate(value As Date, originalTimeZone As TimeConverter) Implements ITimestampCodec.AssignDate
        ' Only RawValue and State change here; Timestamp keeps its earlier value.
        Me.RawValue = Me.DateToNumericType(value, originalTimeZone)
    End Sub

    Private Sub SetFromSeconds(ByVal value As Double)
        ' Epoch is the 1st January 1601 UTC.
        Dim dtmEpoch As Date = New Date(1601, 1, 1, 0, 0, 0, DateTimeKind.Utc)
        Try
            ' State is set to Valid first so that a failing AddSeconds, for a result outside the
            ' Date range, is what turns it Invalid; Timestamp then keeps its previous value.
            Me.State = ConversionStatus.Valid
            ' For example, 86400 gives 1601-01-02 00:00:00 UTC.
            Me.Timestamp = dtmEpoch.AddSeconds(value)
        Catch
            Me.State = ConversionStatus.Invalid
        End Try
    End Sub

    Private Function DateToNumericType(ByVal value As Date, ByVal originalTimeZone As TimeConverter) As Long
        Dim longValue As Long
        Dim tspValue As TimeSpan

        Dim dtmEpoch As Date = New Date(1601, 1, 1, 0, 0, 0, DateTimeKind.Utc)
        Try
            value = originalTimeZone.Apply(value)
            ' Date subtraction compares ticks only and ignores Kind, so the value returned by
            ' Apply is measured against the epoch as-is.
            tspValue = (value - dtmEpoch)
            ' CLng rounds half to even: 2.5 seconds becomes 2 and 3.5 becomes 4.
            longValue = CLng(tspValue.TotalSeconds)
            Me.State = ConversionStatus.Valid
        Catch
            Me.State = ConversionStatus.Invalid
        End Try

        ' On failure this is still 0, which AssignDate stores as RawValue.
        Return longValue
    End Function

End Class
