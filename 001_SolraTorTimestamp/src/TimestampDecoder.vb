' Turns one raw value into display rows of decoded timestamps. AddValue looks at the runtime type
' of the source's value and passes it to the matching Decode overload. Each overload walks every
' entry from ItemRegistry.GetItems(), keeps the entries whose ValueKind accepts that kind of
' input, stores the value with SetValue and hands the entry to AddAndDecodeDateTime. That method
' appends zero, one or two TimestampDecoderEntry rows to the shared list that GetEntries returns.
' The time zone and pattern given to the constructor go into every row, and rows are only ever
' appended, so repeated AddValue calls add to the same list.
Imports System.ComponentModel

Friend NotInheritable Class TimestampDecoder

    ''' <summary>
    ''' Created once in the constructor and filled only by AddAndDecodeDateTime. Because it is a
    ''' BindingList, each Add raises ListChanged, so a bound view shows rows as they are added.
    ''' </summary>
    Private ReadOnly _entries As BindingList(Of IDecoderEntry)

    ''' <summary>
    ''' Given to the second row of a valid UTC result. Its GetId is compared with "STAM" to decide
    ''' whether that second row is added at all.
    ''' </summary>
    Private ReadOnly _timeZone As TimeZoneWrapper

    ''' <summary>
    ''' The String.Empty initializer is always replaced by the constructor argument. The stored
    ''' pattern is passed unchanged into every row.
    ''' </summary>
    Private ReadOnly _pattern As String = String.Empty

    ''' <summary>
    ''' Stores both arguments as they are, with no null checks. It creates a fresh list, so two
    ''' decoders never share rows.
    ''' </summary>
    Sub New(
          timeZone As TimeZoneWrapper,
          pattern As String)
        _timeZone = timeZone
        _pattern = pattern
        _entries = New BindingList(Of SolraTor.Timestamp.IDecoderEntry)
    End Sub

    ''' <summary>
    ''' Returns the field itself rather than a copy. The caller sees rows added by later AddValue
    ''' calls, and any change the caller makes to the list changes this decoder's list too.
    ''' </summary>
    Public Function GetEntries() As BindingList(Of IDecoderEntry)
        Return Me._entries
    End Function

    ''' <summary>
    ''' The entry point for one value. It selects a Decode overload by the exact runtime type of the
    ''' value, so which registry entries take part depends only on that type and, for byte arrays,
    ''' on the source's format.
    ''' </summary>
    Public Sub AddValue(
          source As RawValueSource)

        ' A null value adds no rows and does not throw, because the type dispatch below would fail
        ' on Nothing.
        If source.GetValue() Is Nothing Then
            Return
        End If

        ' The cases compare Type objects, so only an exact type matches and no widening happens.
        ' For example, 42 boxed as an Integer has type Integer, matches no case and reaches the
        ' exception below. It does not go to the Long overload.
        Select Case source.GetValue().GetType
            Case GetType(Byte())
                Dim bytesValue = CType(source.GetValue(), Byte())
                ' Only the byte-array overload also receives the source, because it needs the
                ' source's format to choose the byte order.
                Decode(bytesValue, source)

            Case GetType(Long)
                Dim longValue = CType(source.GetValue(), Long)
                Decode(longValue)

            Case GetType(Double)
                Dim doubleValue = CType(source.GetValue(), Double)
                Decode(doubleValue)

            Case GetType(Guid)
                Dim guidValue = CType(source.GetValue(), Guid)
                Decode(guidValue)

            Case GetType(NamedNumber)
                Dim numberValue = CType(source.GetValue(), NamedNumber)
                ' The NamedNumber object itself is passed on; only its numeric value is used
                ' later.
                Decode(numberValue)

            Case GetType(String)
                Dim stringValue = CType(source.GetValue(), String)
                Decode(stringValue)

            Case Else ' Default
                ' Any type not listed above throws, so a caller that can pass other types must
                ' catch this.
                Throw New NotImplementedException

        End Select

    End Sub

    ''' <summary>
    ''' Decides how many rows one decoded entry produces. Status None gives none. A UTC moment with
    ''' status Valid gives a row without a zone, plus a row in _timeZone unless its id is "STAM". A
    ''' UTC moment with any other status gives one row without a zone. An Unspecified moment is
    ''' written to the console and gives one row. A Local moment matches neither test and gives no
    ''' row. For example, a valid UTC entry with a zone id other than "STAM" adds two rows.
    ''' </summary>
    Private Sub AddAndDecodeDateTime(
           sourceProperty As IRecordEntry)
        ' Decode sets status None when a conversion fails, so this check is what keeps failed
        ' conversions out of the list.
        If sourceProperty.GetStatus() = ParseStatus.None Then
            Return ' We have no data -> exit
        End If

        ' The name is built from the entry's ValueKind. Both rows of a valid UTC result therefore
        ' carry the same name and differ only in the zone argument.
        Dim displayName = TypeDescriptions.DescribeType(sourceProperty.GetInfo())

        ' The moment is read after the caller's SetValue, so it reflects the value just stored.
        ' The two Kind tests are separate Ifs, but a DateTime has only one Kind, so at most one of
        ' them adds rows.
        If sourceProperty.GetMoment().Kind = DateTimeKind.Utc Then
            If sourceProperty.GetStatus() = ParseStatus.Valid Then
                _entries.Add(New TimestampDecoderEntry(displayName, sourceProperty, Nothing, _pattern))
                If _timeZone.GetId() <> "STAM" Then
                    _entries.Add(New TimestampDecoderEntry(displayName, sourceProperty, _timeZone, _pattern))
                End If
            Else
                _entries.Add(New TimestampDecoderEntry(displayName, sourceProperty, Nothing, _pattern))
            End If
        End If
        ' The console line is the only sign, outside the row itself, that an entry produced a
        ' moment with no kind.
        If sourceProperty.GetMoment().Kind = DateTimeKind.Unspecified Then
            Console.WriteLine("Invalid DateTime detected: {0}", displayName)
            _entries.Add(New TimestampDecoderEntry(displayName, sourceProperty, Nothing, _pattern))
        End If
    End Sub

    ''' <summary>
    ''' Reads the bytes differently for each entry kind. Numeric kinds convert the bytes to a
    ''' Double, Int64 or Int32 through ValueConverter using the byte order below, and set status
    ''' None when the conversion fails. Kinds that take the bytes whole require an exact length and
    ''' sometimes a particular byte order. Any other length or order skips the entry with Continue
    ''' For, so that entry is neither changed nor decoded.
    ''' </summary>
    Private Sub Decode(
          binaryData() As Byte,
          source As RawValueSource)

        ' True only for the HexLittleEndian format. Every other format gives False, and the
        ' converters then read the bytes in the other order.
        Dim littleEndian = (source.GetFormat() = EntryFormat.HexLittleEndian)
        Dim sourceProperty As IRecordEntry
        Dim propId As ValueKind

        ' Each numeric branch receives its converted value in its own local through
        ' ValueConverter's output argument. The value is then passed straight to SetValue.
        Dim doubleValue As Double
        Dim longValue, longValue2, longValue4 As Long
        Dim longValue8 As Long
        Dim longValue16 As Long
        Dim longValue5, longValue7 As Long
        Dim intValue3, intValue5, intValue7 As Integer

        Dim longValue9 As Long
        Dim longValue10 As Long
        Dim intValue10 As Integer
        Dim longValue11 As Long

        Dim longValue15 As Long

        Dim longValue6 As Long
        Dim doubleValue6 As Double
        Dim longValue17 As Long
        Dim intValue17 As Integer
        Dim longValue18 As Long

        Dim doubleValue2 As Double
        Dim longValue3 As Long
        Dim intValue6 As Integer

        ' Add raw data with possibly more decoders
        For Each sourceProperty In ItemRegistry.GetItems()

            ' The kind decides both whether the entry takes part and how the bytes are read. An
            ' entry whose kind has no case here is left untouched and adds no row.
            propId = sourceProperty.GetInfo()

            Select Case propId

                Case ValueKind.DateTimeDoubleLocalDateTime

                    ' On failure the entry still reaches AddAndDecodeDateTime, but with status
                    ' None. That makes it return at its first check, so a failed conversion adds
                    ' no row and throws no error.
                    If ValueConverter.TryGetDouble(binaryData, littleEndian, doubleValue) Then
                        sourceProperty.SetValue(doubleValue)
                    Else
                        sourceProperty.SetStatus(ParseStatus.None)
                    End If

                    AddAndDecodeDateTime(sourceProperty)

                Case ValueKind.DateTimeInt32LEUtcUnsureKind

                    If ValueConverter.TryGetInt64(binaryData, littleEndian, longValue) Then
                        sourceProperty.SetValue(longValue)
                    Else
                        sourceProperty.SetStatus(ParseStatus.None)
                    End If

                    AddAndDecodeDateTime(sourceProperty)

                Case ValueKind.DateTimeInt32BeMillisecU

                    If ValueConverter.TryGetInt64(binaryData, littleEndian, longValue2) Then
                        sourceProperty.SetValue(longValue2)
                    Else
                        sourceProperty.SetStatus(ParseStatus.None)
                    End If

                    AddAndDecodeDateTime(sourceProperty)

                Case ValueKind.DateTimeInt32HeMillisecond1904MSDuration

                    If ValueConverter.TryGetInt64(binaryData, littleEndian, longValue4) Then
                        sourceProperty.SetValue(longValue4)
                    Else
                        sourceProperty.SetStatus(ParseStatus.None)
                    End If

                    AddAndDecodeDateTime(sourceProperty)

                Case ValueKind.DateTimeUIntLEJYear45219Sec

                    ' The length must be exactly 6 bytes. A 5-byte or 8-byte input skips this
                    ' entry without storing the bytes.
                    If binaryData.Length <> 6 Then Continue For

                    sourceProperty.SetValue(binaryData)
                    AddAndDecodeDateTime(sourceProperty)

                Case ValueKind.DateTimeUInt40BEJulianDate

                    ' Exactly 7 bytes are needed, in either byte order. The whole array is stored,
                    ' and the entry does its own decoding.
                    If binaryData.Length <> 7 Then Continue For

                    sourceProperty.SetValue(binaryData)
                    AddAndDecodeDateTime(sourceProperty)

                Case ValueKind.DateTimeUInt48LEutcRaw700

                    If binaryData.Length <> 6 Then Continue For

                    sourceProperty.SetValue(binaryData)
                    AddAndDecodeDateTime(sourceProperty)

                Case ValueKind.DateTimeXmpLong

                    If ValueConverter.TryGetInt64(binaryData, littleEndian, longValue5) Then
                        sourceProperty.SetValue(longValue5)
                    Else
                        sourceProperty.SetStatus(ParseStatus.None)
                    End If

                    AddAndDecodeDateTime(sourceProperty)

                Case ValueKind.DateTimeInt64LEUtcRaw

                    If ValueConverter.TryGetInt64(binaryData, littleEndian, longValue7) Then
                        sourceProperty.SetValue(longValue7)
                    Else
                        sourceProperty.SetStatus(ParseStatus.None)
                    End If

                    AddAndDecodeDateTime(sourceProperty)

                Case ValueKind.DateTimeInt32BEHighMajorLowMinor

                    ' The Int32 reading comes first. The Int64 reading is used only when
                    ' TryGetInt32 reports failure, and status None only when both fail. The same
                    ' order holds for every kind below that tries both widths.
                    If ValueConverter.TryGetInt32(binaryData, littleEndian, intValue3) Then
                        sourceProperty.SetValue(intValue3)
                    ElseIf ValueConverter.TryGetInt64(binaryData, littleEndian, longValue8) Then
                        sourceProperty.SetValue(longValue8)
                    Else
                        sourceProperty.SetStatus(ParseStatus.None)
                    End If

                    AddAndDecodeDateTime(sourceProperty)

                Case ValueKind.DateTimeInt32BEDeltaKaitaiToTi4Utc1970_010_104

                    If ValueConverter.TryGetInt32(binaryData, littleEndian, intValue5) Then
                        sourceProperty.SetValue(intValue5)
                    ElseIf ValueConverter.TryGetInt64(binaryData, littleEndian, longValue9) Then
                        sourceProperty.SetValue(longValue9)
                    Else
                        sourceProperty.SetStatus(ParseStatus.None)
                    End If

                    AddAndDecodeDateTime(sourceProperty)

                Case ValueKind.DateTimeUInt16BEYmd

                    ' The length must be 14 bytes and the format must not be HexLittleEndian. A
                    ' little-endian input of the right length is still skipped.
                    If binaryData.Length <> 14 OrElse littleEndian Then Continue For

                    sourceProperty.SetValue(binaryData)
                    AddAndDecodeDateTime(sourceProperty)

                Case ValueKind.DateTimeInt32LETS7UTCM500

                    If ValueConverter.TryGetInt32(binaryData, littleEndian, intValue7) Then
                        sourceProperty.SetValue(intValue7)
                    ElseIf ValueConverter.TryGetInt64(binaryData, littleEndian, longValue10) Then
                        sourceProperty.SetValue(longValue10)
                    Else
                        sourceProperty.SetStatus(ParseStatus.None)
                    End If

                    AddAndDecodeDateTime(sourceProperty)

                Case ValueKind.DateTimeInt32LETS7UTCM100L31

                    If ValueConverter.TryGetInt32(binaryData, littleEndian, intValue10) Then
                        sourceProperty.SetValue(intValue10)
                    ElseIf ValueConverter.TryGetInt64(binaryData, littleEndian, longValue11) Then
                        sourceProperty.SetValue(longValue11)
                    Else
                        sourceProperty.SetStatus(ParseStatus.None)
                    End If

                    AddAndDecodeDateTime(sourceProperty)

                Case ValueKind.DateTimeScHmr_enhanced

                    ' Exactly 7 bytes are needed. The array is stored unconverted, so the byte
                    ' order does not matter for this kind.
                    If binaryData.Length <> 7 Then Continue For

                    sourceProperty.SetValue(binaryData)
                    AddAndDecodeDateTime(sourceProperty)

                Case ValueKind.DateTimeUInt32TlvGarmin

                    If ValueConverter.TryGetInt64(binaryData, littleEndian, longValue6) Then
                        sourceProperty.SetValue(longValue6)
                    Else
                        sourceProperty.SetStatus(ParseStatus.None)
                    End If

                    AddAndDecodeDateTime(sourceProperty)

                Case ValueKind.DateTimeJulianDayHIJ

                    If binaryData.Length <> 6 Then Continue For

                    sourceProperty.SetValue(binaryData)
                    AddAndDecodeDateTime(sourceProperty)

                Case ValueKind.DateTimeInt32LEHJ

                    ' The input must be 4 bytes with little-endian format. Big-endian input of
                    ' that length skips the entry.
                    If binaryData.Length <> 4 OrElse Not littleEndian Then Continue For

                    sourceProperty.SetValue(binaryData)
                    AddAndDecodeDateTime(sourceProperty)

                Case ValueKind.DateTimeInt24LEHJ

                    ' The input must be 5 bytes with little-endian format. Any other length or
                    ' byte order skips the entry.
                    If binaryData.Length <> 5 OrElse Not littleEndian Then Continue For

                    sourceProperty.SetValue(binaryData)
                    AddAndDecodeDateTime(sourceProperty)

                Case ValueKind.DateTimeInt32HLowMajorHighMinor

                    If binaryData.Length <> 4 OrElse Not littleEndian Then Continue For

                    sourceProperty.SetValue(binaryData)
                    AddAndDecodeDateTime(sourceProperty)

                Case ValueKind.DateTimeInt32BEMacos17HourQuarters

                    If ValueConverter.TryGetInt32(binaryData, littleEndian, intValue17) Then
                        sourceProperty.SetValue(intValue17)
                    ElseIf ValueConverter.TryGetInt64(binaryData, littleEndian, longValue18) Then
                        sourceProperty.SetValue(longValue18)
                    Else
                        sourceProperty.SetStatus(ParseStatus.None)
                    End If

                    AddAndDecodeDateTime(sourceProperty)

                Case ValueKind.DateTimeInt64S

                    ' The input must be 7 bytes and must not be little-endian.
                    If binaryData.Length <> 7 OrElse littleEndian Then Continue For

                    sourceProperty.SetValue(binaryData)
                    AddAndDecodeDateTime(sourceProperty)

                Case ValueKind.DateTimeDoubleBELocalYearPart

                    If ValueConverter.TryGetDouble(binaryData, littleEndian, doubleValue2) Then
                        sourceProperty.SetValue(doubleValue2)
                    Else
                        sourceProperty.SetStatus(ParseStatus.None)
                    End If

                    AddAndDecodeDateTime(sourceProperty)

                Case ValueKind.DateTimeFileTimeBigEndian

                    ' The input must be 16 bytes and little-endian. The same length in the other
                    ' byte order skips the entry.
                    If binaryData.Length <> 16 OrElse Not littleEndian Then Continue For

                    sourceProperty.SetValue(binaryData)
                    AddAndDecodeDateTime(sourceProperty)

                Case ValueKind.DateTimeInt64MSSincePositiveEpoch

                    If ValueConverter.TryGetInt64(binaryData, littleEndian, longValue16) Then
                        sourceProperty.SetValue(longValue16)
                    Else
                        sourceProperty.SetStatus(ParseStatus.None)
                    End If

                    AddAndDecodeDateTime(sourceProperty)

                Case ValueKind.DateTimeInt64LEOLE

                    If ValueConverter.TryGetInt64(binaryData, littleEndian, longValue3) Then
                        sourceProperty.SetValue(longValue3)
                    Else
                        sourceProperty.SetStatus(ParseStatus.None)
                    End If

                    AddAndDecodeDateTime(sourceProperty)

                Case ValueKind.DateTimeInt32BeHourZoneInfo

                    If ValueConverter.TryGetInt32(binaryData, littleEndian, intValue6) Then
                        sourceProperty.SetValue(intValue6)
                    ElseIf ValueConverter.TryGetInt64(binaryData, littleEndian, longValue15) Then
                        sourceProperty.SetValue(longValue15)
                    Else
                        sourceProperty.SetStatus(ParseStatus.None)
                    End If

                    AddAndDecodeDateTime(sourceProperty)

                Case ValueKind.DateTimeDouble75Local

                    If ValueConverter.TryGetDouble(binaryData, littleEndian, doubleValue6) Then
                        sourceProperty.SetValue(doubleValue6)
                    Else
                        sourceProperty.SetStatus(ParseStatus.None)
                    End If

                    AddAndDecodeDateTime(sourceProperty)

                Case ValueKind.DateTimeSystemtimeM17ccLeYmdhmSMs

                    ' The input must be 16 bytes. Unlike the case above, both byte orders are
                    ' accepted.
                    If binaryData.Length <> 16 Then Continue For

                    sourceProperty.SetValue(binaryData)
                    AddAndDecodeDateTime(sourceProperty)

                Case ValueKind.DateTimeUInt32ZigbeeUTCs

                    ' The input must be 4 bytes with little-endian format, the same test as the
                    ' 4-byte kinds above.
                    If binaryData.Length <> 4 OrElse Not littleEndian Then Continue For

                    sourceProperty.SetValue(binaryData)
                    AddAndDecodeDateTime(sourceProperty)

                Case ValueKind.DateTimeInt32BE

                    If binaryData.Length <> 4 OrElse Not littleEndian Then Continue For

                    sourceProperty.SetValue(binaryData)
                    AddAndDecodeDateTime(sourceProperty)

                Case ValueKind.DateTimeInt64BeDotNetMinorTicks

                    If ValueConverter.TryGetInt64(binaryData, littleEndian, longValue17) Then
                        sourceProperty.SetValue(longValue17)
                    Else
                        sourceProperty.SetStatus(ParseStatus.None)
                    End If

                    AddAndDecodeDateTime(sourceProperty)

                ' These kinds have no body, so their entries add no row for byte input. The text
                ' kinds are decoded only in the String overload, the Guid kind only in the Guid
                ' overload, and DateTimeUInt32LEutcLn only in the Long overload.
                Case ValueKind.DateTimeUtxtZuluNoZone

                Case ValueKind.DateTimeUtxttimeZoneAware

                Case ValueKind.GuidYourPcEpochInMsOrTimeSpan

                Case ValueKind.DateTimeUtxtWithAllSignZone

                Case ValueKind.DateTimeUInt32LEutcLn

            End Select
        Next

    End Sub

    ''' <summary>
    ''' Stores the Long unchanged in every kind that accepts a whole number, including kinds whose
    ''' byte path reads a Double. No status is set here, so whether a row appears depends on the
    ''' status the entry holds after SetValue.
    ''' </summary>
    Private Sub Decode(
          ByVal sourceValue As Long)

        ' Add raw data with possibly more decoders
        For Each entry As IRecordEntry In ItemRegistry.GetItems()
            Select Case entry.GetInfo()

                Case ValueKind.DateTimeDoubleLocalDateTime
                    entry.SetValue(sourceValue)
                    AddAndDecodeDateTime(entry)

                Case ValueKind.DateTimeInt32LEUtcUnsureKind
                    entry.SetValue(sourceValue)
                    AddAndDecodeDateTime(entry)

                Case ValueKind.DateTimeInt32BeMillisecU
                    entry.SetValue(sourceValue)
                    AddAndDecodeDateTime(entry)

                Case ValueKind.DateTimeInt32HeMillisecond1904MSDuration
                    entry.SetValue(sourceValue)
                    AddAndDecodeDateTime(entry)

                Case ValueKind.DateTimeXmpLong
                    entry.SetValue(sourceValue)
                    AddAndDecodeDateTime(entry)

                Case ValueKind.DateTimeInt64LEUtcRaw
                    entry.SetValue(sourceValue)
                    AddAndDecodeDateTime(entry)

                Case ValueKind.DateTimeInt32BEHighMajorLowMinor
                    entry.SetValue(sourceValue)
                    AddAndDecodeDateTime(entry)

                Case ValueKind.DateTimeInt32BEDeltaKaitaiToTi4Utc1970_010_104
                    entry.SetValue(sourceValue)
                    AddAndDecodeDateTime(entry)

                Case ValueKind.DateTimeInt32LETS7UTCM500
                    entry.SetValue(sourceValue)
                    AddAndDecodeDateTime(entry)

                Case ValueKind.DateTimeInt32LETS7UTCM100L31
                    entry.SetValue(sourceValue)
                    AddAndDecodeDateTime(entry)

                Case ValueKind.DateTimeUInt32TlvGarmin
                    entry.SetValue(sourceValue)
                    AddAndDecodeDateTime(entry)

                Case ValueKind.DateTimeInt32BEMacos17HourQuarters
                    entry.SetValue(sourceValue)
                    AddAndDecodeDateTime(entry)

                Case ValueKind.DateTimeDoubleBELocalYearPart
                    entry.SetValue(sourceValue)
                    AddAndDecodeDateTime(entry)

                ' This kind is decoded only from a Long; the byte-array and Double overloads give
                ' it no value.
                Case ValueKind.DateTimeUInt32LEutcLn
                    entry.SetValue(sourceValue)
                    AddAndDecodeDateTime(entry)

                Case ValueKind.DateTimeInt64MSSincePositiveEpoch
                    entry.SetValue(sourceValue)
                    AddAndDecodeDateTime(entry)

                Case ValueKind.DateTimeInt64LEOLE
                    entry.SetValue(sourceValue)
                    AddAndDecodeDateTime(entry)

                Case ValueKind.DateTimeInt32BeHourZoneInfo
                    entry.SetValue(sourceValue)
                    AddAndDecodeDateTime(entry)

                Case ValueKind.DateTimeInt64BeDotNetMinorTicks
                    entry.SetValue(sourceValue)
                    AddAndDecodeDateTime(entry)

            End Select
        Next

    End Sub

    ''' <summary>
    ''' Accepts a smaller set of kinds than the Long overload. DateTimeInt32LEUtcUnsureKind,
    ''' DateTimeXmpLong, DateTimeUInt32TlvGarmin and DateTimeInt64BeDotNetMinorTicks, for example,
    ''' add no row for a Double. DateTimeDouble75Local appears here but not in the Long overload.
    ''' </summary>
    Private Sub Decode(ByVal sourceValue As Double)

        ' Add raw data with possibly more decoders
        For Each entry As IRecordEntry In ItemRegistry.GetItems()
            Select Case entry.GetInfo()

                Case ValueKind.DateTimeDoubleLocalDateTime
                    entry.SetValue(sourceValue)
                    AddAndDecodeDateTime(entry)

                Case ValueKind.DateTimeInt32BeMillisecU
                    entry.SetValue(sourceValue)
                    AddAndDecodeDateTime(entry)

                Case ValueKind.DateTimeInt32HeMillisecond1904MSDuration
                    entry.SetValue(sourceValue)
                    AddAndDecodeDateTime(entry)

                Case ValueKind.DateTimeInt64LEUtcRaw
                    entry.SetValue(sourceValue)
                    AddAndDecodeDateTime(entry)

                Case ValueKind.DateTimeInt32BEHighMajorLowMinor
                    entry.SetValue(sourceValue)
                    AddAndDecodeDateTime(entry)

                Case ValueKind.DateTimeInt32BEDeltaKaitaiToTi4Utc1970_010_104
                    entry.SetValue(sourceValue)
                    AddAndDecodeDateTime(entry)

                Case ValueKind.DateTimeInt32LETS7UTCM500
                    entry.SetValue(sourceValue)
                    AddAndDecodeDateTime(entry)

                Case ValueKind.DateTimeInt32LETS7UTCM100L31
                    entry.SetValue(sourceValue)
                    AddAndDecodeDateTime(entry)

                Case ValueKind.DateTimeDoubleBELocalYearPart
                    entry.SetValue(sourceValue)
                    AddAndDecodeDateTime(entry)

                Case ValueKind.DateTimeInt64LEOLE
                    entry.SetValue(sourceValue)
                    AddAndDecodeDateTime(entry)

                Case ValueKind.DateTimeInt32BeHourZoneInfo
                    entry.SetValue(sourceValue)
                    AddAndDecodeDateTime(entry)

                Case ValueKind.DateTimeDouble75Local
                    entry.SetValue(sourceValue)
                    AddAndDecodeDateTime(entry)

            End Select
        Next

    End Sub

    ''' <summary>
    ''' Only one kind takes a Guid, so a Guid adds at most the rows of that kind's entries.
    ''' </summary>
    Private Sub Decode(ByVal sourceValue As Guid)

        ' Add raw data with possibly more decoders
        For Each entry As IRecordEntry In ItemRegistry.GetItems()
            Select Case entry.GetInfo()

                Case ValueKind.GuidYourPcEpochInMsOrTimeSpan
                    entry.SetValue(sourceValue)
                    AddAndDecodeDateTime(entry)

            End Select
        Next

    End Sub

    ''' <summary>
    ''' Only the numeric value is stored, and only DateTimeInt64BeDotNetMinorTicks entries take
    ''' part.
    ''' </summary>
    Private Sub Decode(ByVal sourceValue As NamedNumber)

        ' Add raw data with possibly more decoders
        For Each entry As IRecordEntry In ItemRegistry.GetItems()
            Select Case entry.GetInfo()

                Case ValueKind.DateTimeInt64BeDotNetMinorTicks
                    entry.SetValue(sourceValue.GetNumericValue())
                    AddAndDecodeDateTime(entry)

            End Select
        Next
    End Sub

    ''' <summary>
    ''' The three text kinds share one branch and receive the string unparsed. Any parsing is left
    ''' to the entry's SetValue, and its resulting status decides whether a row appears.
    ''' </summary>
    Private Sub Decode(ByVal sourceValue As String)

        ' Add raw data with possibly more decoders
        For Each entry As IRecordEntry In ItemRegistry.GetItems()
            Select Case entry.GetInfo()

                Case ValueKind.DateTimeUtxtZuluNoZone, ValueKind.DateTimeUtxttimeZoneAware,
                    ValueKind.DateTimeUtxtWithAllSignZone

                    entry.SetValue(sourceValue)
                    AddAndDecodeDateTime(entry)

            End Select
        Next
    End Sub

End Class
