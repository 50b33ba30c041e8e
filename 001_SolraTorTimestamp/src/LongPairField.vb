' Writes a record entry's 64-bit payload as text built from the UInt32Low and UInt32High values of
' Int64Converter, using a format string from the string table. The text starts empty, and Value
' returns whatever the last successful WriteTo produced.
Imports RENLAVO.Utilities.Converters

Friend NotInheritable Class LongPairField
    Implements IEntryWriter

    Private ReadOnly _displayName As String = String.Empty
    Private _value As String = String.Empty

#Region "ctor"
    Public Sub New()
        _displayName = StringTable.GetString(1150567151)
    End Sub
#End Region

#Region "Properties"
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
#End Region

#Region "Methods"
    Public Sub WriteTo(entry As IRecordEntry) Implements IEntryWriter.WriteTo
        Dim converter As Int64Converter
        ' An Invalid entry leaves the previous text in place rather than clearing it.
        If entry.GetStatus() <> ParseStatus.Invalid Then
            converter.Int64 = CLng(entry.GetPayload())
            _value = String.Format(StringTable.GetString(1150567101), converter.UInt32Low, converter.UInt32High)
        End If
    End Sub
#End Region

End Class
