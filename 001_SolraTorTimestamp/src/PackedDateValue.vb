''' <summary>
''' Converts between a six-byte packed date and a Date. Byte 0 holds the year minus 1970, followed
''' by month, day, hour, minute and second, one byte each. AssignSeconds expects a Byte array and
''' decodes it into Timestamp. AssignDate packs the date's fields and stores the text from
''' Coding.Utilities.BitConverter.ToString in RawValue. The class also keeps an offset and an
''' enabled flag behind Get and Set methods.
''' </summary>
Friend NotInheritable Class PackedDateValue
    Implements ITimestampCodec

    Public Sub New()
        Kind = ValueFormat.PackedDate
    End Sub

    Private _rawValue As Object

    Public Property RawValue As Object Implements ITimestampCodec.RawValue
        Get
            Return _rawValue
        End Get
        Set(value As Object)
            _rawValue = value
        End Set
    End Property

    Private _state As ConversionStatus

    Public Property State As ConversionStatus Implements ITimestampCodec.State
        Get
            Return _state
        End Get
        Set(value As ConversionStatus)
            _state = value
        End Set
    End Property

    Private _kind As ValueFormat

    Public Property Kind As ValueFormat Implements ITimestampCodec.Kind
        Get
            Return _kind
        End Get
        Set(value As ValueFormat)
            _kind = value
        End Set
    End Property

    Private _timestamp As Date

    Public Property Timestamp As Date Implements ITimestampCodec.Timestamp
        Get
            Return _timestamp
        End Get
        Set(value As Date)
            _timestamp = value
        End Set
    End Property

    Private _offset As TimeSpan

    Public Function GetOffset() As TimeSpan
        Return _offset
    End Function

    Public Sub SetOffset(value As TimeSpan)
        _offset = value
    End Sub

    Private _isEnabled As Boolean

    Public Function GetIsEnabled() As Boolean
        Return _isEnabled
    End Function

    Public Sub SetIsEnabled(value As Boolean)
        _isEnabled = value
    End Sub

    Public Sub AssignSeconds(value As Object) Implements ITimestampCodec.AssignSeconds
        ' DirectCast runs outside the Try, so a value that is not a Byte array throws here;
        ' Nothing passes through and then fails inside DecodeBytes.
        DecodeBytes(DirectCast(value, Byte()))
    End Sub

    Public Sub AssignDate(value As Date, converter As TimeConverter) Implements ITimestampCodec.AssignDate
        RawValue = EncodeBytes(value, converter)
    End Sub

    Private Sub DecodeBytes(value As Byte())
        Try
            ' One byte limits the year to 1970 through 2225; a year byte of 30 gives 2000. Arrays
            ' shorter than six bytes, or fields outside Date's ranges such as month 0 or day 31 in
            ' a 30-day month, throw and set State to Failed.
            Dim year As Integer = value(0) + 1970
            Dim month As Byte = value(1)
            Dim day As Byte = value(2)
            Dim hour As Integer = value(3)
            Dim minute As Integer = value(4)
            Dim second As Integer = value(5)
            ' This constructor takes no Kind, so the Timestamp is Unspecified.
            Dim result As New Date(year, month, day, hour, minute, second)

            State = ConversionStatus.Success
            Timestamp = result
        Catch ex As Exception
            State = ConversionStatus.Failed
        End Try
    End Sub

    Private Function EncodeBytes(value As Date, converter As TimeConverter) As String
        Dim packed(5) As Byte
        Try
            ' The date's fields are copied as they come, with no time-zone shift. A year outside
            ' 1970 to 2225 overflows the Byte and throws. The Catch marks State Failed, but the
            ' array is still formatted and returned, with the unwritten bytes left at zero.
            packed(0) = value.Year - 1970
            packed(1) = value.Month
            packed(2) = value.Day
            packed(3) = value.Hour
            packed(4) = value.Minute
            packed(5) = value.Second
            State = ConversionStatus.Success
        Catch ex As Exception
            State = ConversionStatus.Failed
        End Try
        Return Coding.Utilities.BitConverter.ToString(packed)
    End Function
End Class
