' Holds one text-format entry: a display name looked up from StringDecoder once, at construction,
' and a value that WriteTo fills in from a codec's raw value. The value is written as the
' converter's UInt32Low value, a slash, then its UInt32High value, after the raw value has been
' loaded into an Int64Converter.
Imports Coding.Utilities.Converters

Friend NotInheritable Class DecoderEntry
    Implements ITimestampWriter
    Private ReadOnly adisplayname As String = String.Empty
    Private avalue As String = String.Empty

    Public Sub New()
        adisplayname = StringDecoder.GetString(705272673)
    End Sub

#Region "Interface Implementations"
#Region "ITimestampWriter Implementations"

    Public ReadOnly Property DisplayName As String Implements IEncoderEntry.DisplayName
        Get
            Return adisplayname
        End Get
    End Property

    Public ReadOnly Property Value As String Implements IEncoderEntry.Value
        Get
            Return avalue
        End Get
    End Property

    Public ReadOnly Property Format As TimestampFormat Implements IEncoderEntry.Format
        Get
            Return TimestampFormat.Text
        End Get
    End Property
    Public Sub WriteTo(
        astorage As ITimestampCodec) Implements ITimestampWriter.WriteTo

        ' A zero state leaves the value as it was, so it stays empty if WriteTo never sees a
        ' nonzero state.
        If astorage.State() <> 0 Then
            Dim longconverter As New Int64Converter
            longconverter.Int64 = CLng(astorage.RawValue())
            avalue = String.Format("{0} / {1}", longconverter.UInt32Low, longconverter.UInt32High)
        End If
    End Sub

#End Region
#End Region
End Class
