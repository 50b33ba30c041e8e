''' <summary>
''' Writes an Int64 payload as its UInt32High and UInt32Low parts joined by an underscore, and
''' always reports its format as Text.
''' </summary>
Friend NotInheritable Class LongPairDisplay
    Implements IEntryWriter

    Private ReadOnly _displayName As String = String.Empty
    Private _value As String = String.Empty

    Public Sub New()
        _displayName = Localization.CyberConverter_AccessDbTranslator_DisplayName
    End Sub

    Public ReadOnly Property DisplayName As String Implements IEncoderEntry.DisplayName
        Get
            Return _displayName
        End Get
    End Property

    Public ReadOnly Property Value As String Implements IEncoderEntry.Value
        Get
            Return _value
        End Get
    End Property

    Public ReadOnly Property Format As EntryFormat Implements IEncoderEntry.Format
        Get
            Return EntryFormat.Text
        End Get
    End Property

#Region "Converter Interface Methods"

    Public Sub WriteTo(entry As IRecordEntry) Implements IEntryWriter.WriteTo

        Dim bi As RENLAVO.Utilities.Converters.Int64Converter
        ' On a Failed entry _value keeps whatever it held before, initially an empty string;
        ' otherwise the payload is converted to Int64 and split.
        If entry.GetStatus() <> ParseStatus.Failed Then
            bi.Int64 = CType(entry.GetPayload(), Int64)
            _value = String.Format("{0}_{1}", bi.UInt32High, bi.UInt32Low)
        End If

    End Sub


#End Region

End Class
