''' <summary>
''' Turns the payload of an IRecordEntry into a display string and a label for one output format.
''' Both constructors store the encoder and format and then call SetValues. SetValues picks a
''' conversion by the runtime type of the payload (Double, Int64 or String) and fills _value and
''' _displayValue once; the properties afterwards only read those fields. The encoder's payload must
''' therefore be set before construction, since GetType on a Nothing payload throws. DisplayName
''' combines the stored name with the label, and ToString joins DisplayName and Value.
''' </summary>
Friend NotInheritable Class EncodedEntry
    Implements IEncoderEntry

    ReadOnly _encoder As IRecordEntry
    ReadOnly _format As EntryFormat
    ReadOnly _displayName As String = String.Empty
    Private _value As String = String.Empty
    ''' <summary>
    ''' Nothing when the payload type matches no case in SetValues; DisplayName then shows the bare
    ''' name.
    ''' </summary>
    Private _displayValue As String
    ReadOnly _writer As IEntryWriter
#Region "Constructor"

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="displayName"></param>
    ''' <param name="encoder"></param>
    Public Sub New(displayName As String, encoder As IRecordEntry, format As EntryFormat)
        _displayName = displayName
        _encoder = encoder
        _format = format

        SetValues()
    End Sub

    ''' <summary>
    ''' Constructor that takes the display name from the entry
    ''' </summary>
    ''' <param name="encoder"></param>
    ''' <param name="entry"></param>
    Public Sub New(encoder As IRecordEntry, entry As IEntryWriter, format As EntryFormat)

        _displayName = entry.DisplayName
        _encoder = encoder
        _format = format
        ' _writer is read only for Text format in ToEpoch64Value; the other constructor leaves it
        ' Nothing.
        _writer = entry

        SetValues()
    End Sub

#End Region

#Region "Interface"

    Public ReadOnly Property DisplayName As String Implements IEncoderEntry.DisplayName
        Get
            ' For these value kinds the label is never shown, whatever format was chosen.
            Select Case _encoder.GetInfo()
                Case ValueKind.minutes, ValueKind.minutes_dot10, ValueKind.Hours, ValueKind.milliseconds_4, ValueKind.milliseconds_40, ValueKind.milliseconds_50
                    Return String.Format("{0}", _displayName)
                Case Else
            End Select

            If String.IsNullOrEmpty(_displayValue) Then
                Return String.Format("{0}", _displayName)
            End If

            ' For example, a name N with the HexBigEndian format gives "N [HEX]".
            Return String.Format("{0} [{1}]", _displayName, _displayValue)
        End Get
    End Property

    Public ReadOnly Property Format As EntryFormat Implements IEncoderEntry.Format
        Get
            Return _format
        End Get
    End Property

    Public ReadOnly Property Value As String Implements IEncoderEntry.Value
        Get
            Return _value
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return String.Format("{0}:{1}", DisplayName, Value)
    End Function
#End Region

#Region "Set"

    Private Sub SetValues()
        ' Payloads of any other type leave _value empty.
        Dim typ As Type = _encoder.GetPayload().GetType
        Select Case typ
            Case GetType(Double)
                _value = ToDoubleValue(_format)
                _displayValue = GetDisplayName(_encoder.GetPayload(), typ, _format)
            Case GetType(Int64)
                _value = ToEpoch64Value(_format)
                _displayValue = GetDisplayName(_encoder.GetPayload(), typ, _format)
            Case GetType(String)
                _value = _encoder.GetPayload().ToString
                _displayValue = GetDisplayName(_encoder.GetPayload(), typ, _format)
        End Select

    End Sub
    ''' <summary>
    ''' Get the display name for the type and value
    ''' </summary>
    ''' <param name="val"></param>
    ''' <param name="typ"></param>
    ''' <param name="dataFormat"></param>
    ''' <returns></returns>
    Private Function GetDisplayName(val As Object, typ As Type, dataFormat As EntryFormat) As String

        Dim res As String = String.Empty

        Select Case dataFormat
            Case EntryFormat.HexLittleEndian
                res = "hex"
            Case EntryFormat.HexBigEndian
                res = "HEX"
            Case EntryFormat.Numeric
                res = GetNumericTypeLabel(val, typ)
            Case EntryFormat.Text
                ' An empty label makes DisplayName drop the brackets.
                res = String.Empty
            Case Else
        End Select
        Return res
    End Function

    ''' <summary>
    ''' Get the display name for the value to indicate the type
    ''' </summary>
    ''' <param name="val"></param>
    ''' <param name="typ"></param>
    ''' <returns></returns>
    Private Function GetNumericTypeLabel(val As Object, typ As Type) As String
        Select Case typ.Name

            Case DataTypeConstants.iSByte
                Return typ.Name
            Case DataTypeConstants.iInt64

                ' Int64 values that FitsInt32 accepts are labelled with DataTypeConstants.iInt32.
                If ValueConverter.FitsInt32(val) Then
                    Return DataTypeConstants.iInt32
                End If

                Return DataTypeConstants.iInt64

            Case Else
        End Select
        ' Types matching neither case fall through to the literal label Object.
        Return "Object"
    End Function

    ''' <summary>
    ''' Get the encoded string value for the encoder
    ''' </summary>
    ''' <param name="format"></param>
    ''' <returns></returns>
    Private Function ToEpoch64Value(format As EntryFormat) As String
        Dim epoch As String
        Dim bts As Byte()
        Select Case format
            Case EntryFormat.HexLittleEndian
                ' When TryBoxSmallInteger supplies a boxed value, the X format is applied to that
                ' value rather than to the Int64 payload, so the hex text follows the boxed
                ' value's type.
                Dim newVal As Int64 = CType(_encoder.GetPayload(), Int64)
                Dim val As Object = Nothing
                If ValueConverter.TryBoxSmallInteger(newVal, val) Then
                    bts = RENLAVO.Utilities.BitConverter.ToByteArray(String.Format("{0:X}", val))
                Else
                    bts = RENLAVO.Utilities.BitConverter.ToByteArray(String.Format("{0:X}", _encoder.GetPayload()))
                End If
                ' This reversal is the only step that differs from the HexBigEndian case below,
                ' which keeps the parsed bytes in order.
                Array.Reverse(bts)
                epoch = RENLAVO.Utilities.BitConverter.ToString(bts)

            Case EntryFormat.HexBigEndian
                Dim newVal As Int64 = CType(_encoder.GetPayload(), Int64)
                Dim val As Object = Nothing
                If ValueConverter.TryBoxSmallInteger(newVal, val) Then
                    bts = RENLAVO.Utilities.BitConverter.ToByteArray(String.Format("{0:X}", val))
                Else
                    bts = RENLAVO.Utilities.BitConverter.ToByteArray(String.Format("{0:X}", _encoder.GetPayload()))
                End If

                epoch = RENLAVO.Utilities.BitConverter.ToString(bts)

            Case EntryFormat.Numeric
                epoch = _encoder.GetPayload().ToString

            Case EntryFormat.Text
                ' Only a FileTimeItem encoder has a text form, taken from the writer passed to the
                ' second constructor; any other encoder throws NotImplementedException out of the
                ' constructor.
                If TypeOf _encoder Is FileTimeItem Then
                    epoch = _writer.Value
                Else
                    Throw New NotImplementedException
                End If

            Case Else
                ' Formats outside the four handled ones throw, and the exception surfaces from the
                ' constructor because SetValues runs there.
                Throw New NotImplementedException
        End Select

        Return epoch
    End Function

    Private Function ToDoubleValue(format As EntryFormat) As String
        Dim res As String
        Select Case format

            Case EntryFormat.HexLittleEndian
                ' The bytes are left to right
                Dim b8 As Byte() = BitConverter.GetBytes(CType(_encoder.GetPayload(), Double))
                ' SetValues passes _format as format, so this test is false in this branch and the
                ' bytes stay in BitConverter order.
                If _format = EntryFormat.HexBigEndian Then
                    Array.Reverse(b8)
                End If

                ' On a little-endian machine, 1.0 gives the bytes 00 00 00 00 00 00 F0 3F, so the
                ' text is 000000000000F03F; the HexBigEndian branch reverses them to
                ' 3FF0000000000000.
                res = BitConverter.ToString(b8).Replace("-", String.Empty)

            Case EntryFormat.HexBigEndian
                ' The bytes are left to right
                Dim b8 As Byte() = BitConverter.GetBytes(CType(_encoder.GetPayload(), Double))
                ' This test is true whenever format came from _format, so the bytes are reversed
                ' here.
                If _format = EntryFormat.HexBigEndian Then
                    Array.Reverse(b8)
                End If

                res = BitConverter.ToString(b8).Replace("-", String.Empty)

            Case EntryFormat.Numeric
                res = _encoder.GetPayload().ToString

            Case EntryFormat.Text
                ' A Double has no text form, so Value is empty for Text.
                res = String.Empty

            Case Else
                Throw New NotImplementedException

        End Select

        Return res
    End Function

#End Region

End Class
