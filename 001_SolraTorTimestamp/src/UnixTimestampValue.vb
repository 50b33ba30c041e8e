''' <summary>
''' Converts between Unix-epoch seconds and dates for the format chosen in the constructor.
''' AssignSeconds turns its argument into a Double and offsets the UTC epoch into Timestamp.
''' AssignTimestamp runs a date through the converter's Apply and stores the elapsed seconds in
''' RawValue. State records Success, or Unknown when conversion or date arithmetic throws.
''' </summary>
Friend NotInheritable Class UnixTimestampValue
    Implements ITimestampCodec

    Public Sub New(ByVal format As ValueFormat)
        Kind = format
    End Sub

    Public Property RawValue As Object Implements ITimestampCodec.RawValue
    Public Property State As ConversionStatus Implements ITimestampCodec.State
    Public Property Kind As ValueFormat Implements ITimestampCodec.Kind
    Public Property Timestamp As Date Implements ITimestampCodec.Timestamp

    Public Sub AssignSeconds(ByVal value As Object) Implements ITimestampCodec.AssignSeconds
        Decode(CDbl(value))
    End Sub

    Public Sub AssignTimestamp(ByVal inputDateTime As Date, ByVal zoneUtility As TimeConverter) Implements ITimestampCodec.AssignDate
        RawValue = Encode(inputDateTime, zoneUtility)
    End Sub

    Private Sub Decode(ByVal value As Double)
        Dim epoch As New Date(1970, 01, 01, 0, 0, 0, DateTimeKind.Utc)

        Try
            State = ConversionStatus.Success
            ' Fractional seconds are kept, so 1.5 lands one and a half seconds past the epoch. NaN
            ' or an out-of-range value throws and leaves State Unknown.
            Timestamp = epoch.AddSeconds(value)
        Catch
            State = ConversionStatus.Unknown
        End Try
    End Sub

    Private Function Encode(ByVal inputDateTime As Date, ByVal zoneUtility As TimeConverter) As Object
        Dim epoch As New Date(1970, 01, 01, 0, 0, 0, DateTimeKind.Utc)

        Try
            inputDateTime = zoneUtility.Apply(inputDateTime)

            Dim span As TimeSpan = inputDateTime - epoch

            ' DateTime64 stores whole seconds through CLng, which rounds to nearest with ties to
            ' even, so 2.5 becomes 2. DateTime128 keeps the Double. Any other Kind falls through
            ' and returns Nothing.
            If Kind = ValueFormat.DateTime64 Then
                State = ConversionStatus.Success
                Return CLng(span.TotalSeconds)
            End If

            If Kind = ValueFormat.DateTime128 Then
                State = ConversionStatus.Success
                Return span.TotalSeconds
            End If
        Catch
            State = ConversionStatus.Unknown
        End Try

        Return Nothing
    End Function

End Class
