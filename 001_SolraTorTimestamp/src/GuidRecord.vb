' Reads a UTC timestamp out of a time-based GUID and builds such a GUID from a date, using one of
' two raw forms fixed by the constructor's kind. The input is a Byte() or a Guid. The output is
' either Guid.ToString text or the GUID's byte array formatted by
' Coding.Utilities.BitConverter.ToString. Each conversion sets State to UTCTime on success and to
' Undefined when GuidInformation, the converter or the generator throws.
Imports Coding.Utilities

Friend NotInheritable Class GuidRecord
    Implements ITimestampCodec

    Private m_oRawValue As Object
    Private m_eState As ConversionStatus
    Private m_eKind As ValueFormat
    Private m_dtValue As Date


    Public Sub New(eKind As ValueFormat)
        Me.Kind = eKind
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

        ' Only the two GUID kinds are handled, so any other Kind leaves Timestamp and State
        ' untouched. With GuidString the argument must be a boxed Guid, not bytes or text, or the
        ' DirectCast throws outside the Try.
        Select Case Me.Kind
            Case ValueFormat.GuidBytes
                Me.SetGuid(DirectCast(oValue, Byte()))
            Case ValueFormat.GuidString
                Me.SetGuid(DirectCast(oValue, Guid))
        End Select

    End Sub

    Public Sub EncodeTimestamp(dtValue As Date, oConverter As TimeConverter) Implements ITimestampCodec.AssignDate

        Select Case Me.Kind
            Case ValueFormat.GuidBytes
                Me.RawValue = Me.GuidBytesFromDate(dtValue, oConverter)
            Case ValueFormat.GuidString
                Me.RawValue = Me.GuidStringFromDate(dtValue, oConverter)
        End Select

    End Sub

    Private Sub SetGuid(abData As Byte())
        Dim oGuidInfo As GuidInformation

        Try
            oGuidInfo = New GuidInformation(abData)
            Me.m_eState = ConversionStatus.UTCTime
            ' SpecifyKind relabels the time read from the GUID as UTC without shifting it, so
            ' whatever GuidInformation returns is taken to already be UTC.
            Me.m_dtValue = Date.SpecifyKind(oGuidInfo.Time, DateTimeKind.Utc)
        Catch ex As Exception
            Me.m_eState = ConversionStatus.Undefined
        End Try

    End Sub

    Private Sub SetGuid(gValue As Guid)
        Dim oGuidInfo As GuidInformation

        Try
            oGuidInfo = New GuidInformation(gValue)
            Me.m_eState = ConversionStatus.UTCTime
            Me.m_dtValue = Date.SpecifyKind(oGuidInfo.Time, DateTimeKind.Utc)
        Catch ex As Exception
            Me.m_eState = ConversionStatus.Undefined
        End Try

    End Sub

    Private Function GuidStringFromDate(dtValue As Date, oConverter As TimeConverter) As String
        Dim oGenerator As New GuidGenerator
        ' Starts empty so that a failed conversion leaves an empty string in RawValue.
        Dim sResult As String = String.Empty

        Try
            dtValue = oConverter.Apply(dtValue)
            sResult = oGenerator.GenerateTimeBasedGuid(dtValue).ToString
            Me.m_eState = ConversionStatus.UTCTime
        Catch ex As Exception
            Me.m_eState = ConversionStatus.Undefined
        End Try

        Return sResult
    End Function

    Private Function GuidBytesFromDate(dtValue As Date, oConverter As TimeConverter) As String
        Dim abGuid As Byte() = Nothing
        Dim oGenerator As New GuidGenerator

        Try
            dtValue = oConverter.Apply(dtValue)
            ' ToByteArray uses the Guid's mixed-endian layout, so the first fields' bytes appear
            ' in a different order than in the ToString text of the same GUID.
            abGuid = oGenerator.GenerateTimeBasedGuid(dtValue).ToByteArray
            Me.m_eState = ConversionStatus.UTCTime
        Catch ex As Exception
            Me.m_eState = ConversionStatus.Undefined
        End Try

        Return Coding.Utilities.BitConverter.ToString(abGuid)
    End Function
End Class
