''' <summary>
''' Converts between a non-negative seconds count from midnight UTC on 6 January 1980 and a Date,
''' applying an integer correction from RoundingHelper in both directions. Decoding subtracts the
''' RoundingMode.Decode correction before adding the seconds to the epoch. Encoding adds the
''' RoundingMode.Encode correction after taking the elapsed seconds, so the two paths mirror each
''' other. Counts or dates before the epoch set State to Failed instead of producing negative
''' values.
''' </summary>
Friend NotInheritable Class Epoch1980Value
    Implements ITimestampCodec

    Public Sub New()
        Kind = ValueFormat.Epoch1980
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

    Public Sub AssignSeconds(value As Object) Implements ITimestampCodec.AssignSeconds
        ' CDbl sits outside any Try, so a value it cannot convert throws from AssignSeconds.
        DecodeSeconds(CDbl(value))
    End Sub

    Public Sub AssignDate(value As Date, converter As TimeConverter) Implements ITimestampCodec.AssignDate
        RawValue = EncodeSeconds(value, converter)
    End Sub

    Private Sub DecodeSeconds(value As Double)
        Dim adjusted As Double

        ' Negative counts fail before the correction is looked up, leaving Timestamp as it was.
        If value < 0 Then
            State = ConversionStatus.Failed
            Return
        End If

        Dim correction As Integer = RoundingHelper.GetCorrection(value, RoundingMode.Decode)
        adjusted = value - correction

        Dim epoch As New Date(1980, 1, 6, 0, 0, 0, DateTimeKind.Utc)
        Try
            State = ConversionStatus.Success
            ' For example, 86400 with a correction of zero yields one day past the epoch; results
            ' beyond the Date range throw and mark State Failed.
            Timestamp = epoch.AddSeconds(adjusted)
        Catch ex As Exception
            State = ConversionStatus.Failed
        End Try
    End Sub

    Private Function EncodeSeconds(value As Date, converter As TimeConverter) As Long
        Dim result As Long
        Dim epoch As New Date(1980, 1, 6, 0, 0, 0, DateTimeKind.Utc)

        Try
            value = converter.Apply(value)
            ' The comparison uses ticks and ignores Kind, so the converter's output is measured as
            ' if it were UTC.
            If (value >= epoch) Then
                ' CLng rounds the elapsed time to whole seconds before the correction is added. If
                ' anything in the Try throws, State becomes Failed and the function returns
                ' whatever result holds at that moment, which is 0 if the throw came before this
                ' line.
                result = CLng((value - epoch).TotalSeconds)
                Dim correction As Integer = RoundingHelper.GetCorrection(result, RoundingMode.Encode)
                result += correction
                State = ConversionStatus.Success
            Else
                State = ConversionStatus.Failed
                Return 0
            End If
        Catch ex As Exception
            State = ConversionStatus.Failed
        End Try
        Return result
    End Function
End Class
