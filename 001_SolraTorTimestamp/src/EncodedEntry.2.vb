''' <summary>
''' Wraps one timestamp codec whose date has already been assigned, and turns its raw value into a
''' display string plus a label for a list of encodings. Both constructors store the codec, the
''' requested format and a name, then call UpdateValue at once. Value and suffix are therefore
''' computed a single time, and later changes to the codec's raw value do not show in Value.
''' UpdateValue dispatches on the runtime type of the raw value to FormatDouble, FormatLong or a
''' plain ToString. Describe picks the suffix that DisplayName adds to the name.
''' </summary>
Friend NotInheritable Class EncodedEntry
    Implements IEncoderEntry

    Private ReadOnly _name As String = String.Empty
    ''' <summary>
    ''' Computed once by UpdateValue during construction; it stays empty when the raw value is not a
    ''' Double, Long or String.
    ''' </summary>
    Private _value As String = String.Empty
    Private ReadOnly _token As ITimestampCodec
    Private ReadOnly _format As TimestampFormat
    ''' <summary>
    ''' Label from Describe that DisplayName adds to the name. It is Nothing until UpdateValue sets
    ''' it, and an empty label makes DisplayName use the one-argument format.
    ''' </summary>
    Private _suffix As String
    ''' <summary>
    ''' Only the writer constructor sets this; the name-based constructor leaves it Nothing, and
    ''' FormatLong reads it only in the Text case.
    ''' </summary>
    Private ReadOnly _writer As ITimestampWriter

    ''' <summary>
    ''' The codec must already hold a raw value, because UpdateValue calls RawValue.GetType() and a
    ''' Nothing value would throw there.
    ''' </summary>
    Public Sub New(name As String, token As ITimestampCodec, format As TimestampFormat)

        Me._name = name
        Me._token = token
        Me._format = format
        Me.UpdateValue()

    End Sub

    Public Sub New(token As ITimestampCodec, writer As ITimestampWriter, format As TimestampFormat)

        ' The name is taken from the writer, so the writer must already have its display name when
        ' it is passed in.
        Me._name = writer.DisplayName
        Me._token = token
        Me._writer = writer
        Me._format = format
        Me.UpdateValue()

    End Sub

    Public ReadOnly Property DisplayName As String Implements IEncoderEntry.DisplayName
        Get
            Dim result As String
            Dim kind As ValueFormat = Me._token.Kind

            ' File-time, system-time, DOS and FAT kinds always show only the name, even when
            ' Describe produced a hex label. Every other kind adds the suffix through the
            ' two-argument format when one exists; for example, a Long value in HexBigEndian gets
            ' the big-endian label.
            If kind = ValueFormat.WindowsFileTime OrElse
               kind = ValueFormat.WindowsSystemTime OrElse
               kind = ValueFormat.DosDateTime OrElse
               kind = ValueFormat.FatDateTime OrElse
               kind = ValueFormat.FatDate OrElse
               kind = ValueFormat.FatTime Then
                result = String.Format(StringDecoder.GetString(705272432), Me._name)
            ElseIf String.IsNullOrEmpty(Me._suffix) Then
                result = String.Format(StringDecoder.GetString(705272432), Me._name)
            Else
                result = String.Format(StringDecoder.GetString(705272442), Me._name, Me._suffix)
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property Format As TimestampFormat Implements IEncoderEntry.Format
        Get
            Return Me._format
        End Get
    End Property

    Public ReadOnly Property Value As String Implements IEncoderEntry.Value
        Get
            Return Me._value
        End Get
    End Property

    Public Overrides Function ToString() As String

        ' Joins the label and the formatted value with a two-argument decoded format, so list
        ' displays that call ToString show both.
        Return String.Format(StringDecoder.GetString(705272426), Me.DisplayName, Me.Value)

    End Function

    Private Sub UpdateValue()

        ' Dispatch is on the runtime type of the boxed value, not on the codec kind. A value of
        ' any other type, such as Integer, leaves Value empty and the suffix Nothing.
        Dim valueType As Type = Me._token.RawValue.GetType()

        If valueType = GetType(Double) Then
            Me._value = Me.FormatDouble(Me._format)
            Me._suffix = Me.Describe(Me._token.RawValue, valueType, Me._format)
        ElseIf valueType = GetType(Long) Then
            Me._value = Me.FormatLong(Me._format)
            Me._suffix = Me.Describe(Me._token.RawValue, valueType, Me._format)
        ElseIf valueType = GetType(String) Then
            Me._value = Me._token.RawValue.ToString()
            Me._suffix = Me.Describe(Me._token.RawValue, valueType, Me._format)
        End If

    End Sub

    Private Function Describe(value As Object, valueType As Type, format As TimestampFormat) As String

        Dim result As String = String.Empty

        ' Hex formats map to fixed labels and Numeric names the numeric type. Text, and any other
        ' format such as None, gives an empty string.
        Select Case format
            Case TimestampFormat.HexLittleEndian
                result = StringDecoder.GetString(705272346)
            Case TimestampFormat.HexBigEndian
                result = StringDecoder.GetString(705272323)
            Case TimestampFormat.Numeric
                result = Me.DescribeNumber(value, valueType)
            Case TimestampFormat.Text
                result = String.Empty
        End Select

        Return result

    End Function

    Private Function DescribeNumber(value As Object, valueType As Type) As String

        Dim result As String

        ' Compares the CLR type name with decoded names. The first match returns the type's own
        ' name, the second chooses between two labels according to ByteReader.FitsInInt32, and
        ' anything else gets a fallback label.
        If valueType.Name = StringDecoder.GetString(705272332) Then
            result = valueType.Name
        ElseIf valueType.Name = StringDecoder.GetString(705272377) Then
            If ByteReader.FitsInInt32(value) Then
                result = StringDecoder.GetString(705272357)
            Else
                result = StringDecoder.GetString(705272377)
            End If
        Else
            result = StringDecoder.GetString(705272785)
        End If

        Return result

    End Function

    Private Function FormatLong(format As TimestampFormat) As String

        Select Case format
            Case TimestampFormat.HexLittleEndian
                ' The Long is formatted into a string through a decoded format and converted to
                ' bytes by the project's BitConverter. Those bytes are then reversed, so the
                ' printed order is the opposite of the HexBigEndian branch, which keeps the array
                ' as produced.
                Dim number As Long = CLng(Me._token.RawValue)
                Dim narrowed As Object = Nothing
                Dim bytes As Byte()
                ' When ByteReader.TryNarrow succeeds, the narrowed value is formatted with its own
                ' format string in place of the full Long.
                If ByteReader.TryNarrow(number, narrowed) Then
                    bytes = Coding.Utilities.BitConverter.ToByteArray(String.Format(StringDecoder.GetString(705272799), narrowed))
                Else
                    bytes = Coding.Utilities.BitConverter.ToByteArray(String.Format(StringDecoder.GetString(705272780), Me._token.RawValue))
                End If
                Array.Reverse(bytes)
                Return Coding.Utilities.BitConverter.ToString(bytes)

            Case TimestampFormat.HexBigEndian
                Dim number As Long = CLng(Me._token.RawValue)
                Dim narrowed As Object = Nothing
                Dim bytes As Byte()
                If ByteReader.TryNarrow(number, narrowed) Then
                    bytes = Coding.Utilities.BitConverter.ToByteArray(String.Format(StringDecoder.GetString(705272799), narrowed))
                Else
                    bytes = Coding.Utilities.BitConverter.ToByteArray(String.Format(StringDecoder.GetString(705272780), Me._token.RawValue))
                End If
                Return Coding.Utilities.BitConverter.ToString(bytes)

            Case TimestampFormat.Numeric
                Return Me._token.RawValue.ToString()

            Case TimestampFormat.Text
                ' Only FileTimeValue codecs have a text form here, taken from the writer. Other
                ' codecs, and format None, reach the NotImplementedException below.
                If TypeOf Me._token Is FileTimeValue Then
                    Return Me._writer.Value
                End If
        End Select

        Throw New NotImplementedException()

    End Function

    Private Function FormatDouble(format As TimestampFormat) As String

        Select Case format
            Case TimestampFormat.HexLittleEndian, TimestampFormat.HexBigEndian
                ' System.BitConverter emits bytes in machine order. On a little-endian machine,
                ' 1.0 gives 00-00-00-00-00-00-F0-3F, and a big-endian request reverses that to
                ' 3F-F0-00-00-00-00-00-00 before the decoded separator text is removed. The test
                ' reads the field, which UpdateValue also passes as the parameter, so both agree.
                Dim bytes As Byte() = BitConverter.GetBytes(CDbl(Me._token.RawValue))
                If Me._format = TimestampFormat.HexBigEndian Then
                    Array.Reverse(bytes)
                End If
                Return BitConverter.ToString(bytes).Replace(StringDecoder.GetString(705272826), String.Empty)

            Case TimestampFormat.Numeric
                Return Me._token.RawValue.ToString()

            Case TimestampFormat.Text
                ' Double codecs have no text form, so Text gives an empty value rather than an
                ' exception.
                Return String.Empty
        End Select

        Throw New NotImplementedException()

    End Function

End Class
