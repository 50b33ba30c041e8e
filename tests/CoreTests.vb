''' <summary>
''' The decoder and encoder core, driven the way MainForm.OnConvertClicked and OnParseDateClicked
''' drive it. Row names are the string-table ids' digits, so rows are found by their kind's text.
''' </summary>
Public Class CoreTests

    Private Shared ReadOnly Zone As New TimeZoneWrapper(StringDecoder.GetString(705279213))
    Private Const Pattern As String = "yyyy-MM-dd HH:mm:ss"

    ' OnConvertClicked: validate, read the value, decode it into rows.
    Private Shared Function Decode(format As EntryFormat, text As String) As List(Of IDecoderEntry)
        Dim validator = New InputValidator(format)
        Assert.True(validator.TryValidate(text), validator.GetErrorMessage())
        Dim decoded As New RawValueSource(validator)
        Assert.NotNull(decoded.ParseEntryValue())
        Dim decoder = New TimestampDecoder(Zone, Pattern)
        decoder.AddValue(decoded)
        Return decoder.GetEntries().ToList()
    End Function

    ' OnParseDateClicked: encode the date into every format available in the chosen output form.
    Private Shared Function Encode(format As EntryFormat, d As Date) As List(Of IEncoderEntry)
        Dim encoder As New EntryBuilder(Zone, New NameTargetPair(String.Empty, format))
        encoder.AddTimestamp(d)
        Return encoder.GetEntries().ToList()
    End Function

    Private Shared Function Rows(entries As List(Of IDecoderEntry), kind As ValueKind) As String()
        Dim name = TypeDescriptions.DescribeType(kind)
        Return entries.Where(Function(e) e.DisplayName.StartsWith(name)).Select(Function(e) e.FormattedValue).ToArray()
    End Function

    Private Shared Function Utc(kind As ValueKind) As String
        Return String.Format(DCRes.Global_TimestampUTC, TypeDescriptions.DescribeType(kind))
    End Function

    Private Shared Function Entry(entries As List(Of IEncoderEntry), kind As ValueKind) As IEncoderEntry
        Dim label = TypeDescriptions.GetTypeLabel(kind)
        Return entries.SingleOrDefault(Function(e) e.DisplayName.StartsWith(label))
    End Function

    Private Shared Function Value(entries As List(Of IEncoderEntry), kind As ValueKind) As String
        Return Entry(entries, kind)?.Value
    End Function

    <Fact>
    Public Sub Decode_Numeric_GivesTheUnixSecondsRowAmongOthers()
        Dim entries = Decode(EntryFormat.Numeric, "1700000000")
        Assert.Contains(entries, Function(e) e.DisplayName = Utc(ValueKind.UnixSeconds) AndAlso e.FormattedValue = "2023-11-14 22:13:20")
        Assert.Equal({"2001-01-01 00:00:01", "2001-01-01 00:00:01"}, Rows(entries, ValueKind.NanosecondsSince2001))
    End Sub

    <Fact>
    Public Sub Decode_Hex_ReadsTheSameBytesInEachByteOrder()
        Assert.Equal("2023-11-14 22:13:21", Rows(Decode(EntryFormat.HexBigEndian, "6553F101"), ValueKind.UnixSeconds)(0))
        Assert.Equal("2023-11-14 22:13:21", Rows(Decode(EntryFormat.HexLittleEndian, "01F15365"), ValueKind.UnixSeconds)(0))
        Assert.Equal("1970-07-03 01:12:05", Rows(Decode(EntryFormat.HexLittleEndian, "6553F100"), ValueKind.UnixSeconds)(0))
        ' The encoder's own little-endian text: its leading zero byte is the lowest one.
        Assert.Equal("2023-11-14 22:13:20", Rows(Decode(EntryFormat.HexLittleEndian, "00F15365"), ValueKind.UnixSeconds)(0))
    End Sub

    <Fact>
    Public Sub Decode_Text_ReadsAVersion1GuidAndAWeekLabel()
        Dim entries = Decode(EntryFormat.Text, "{2949e476-b8df-11ee-994b-7144fc0dc1bf}")
        Assert.Equal({"2024-01-22 04:31:50", "2024-01-22 04:31:50"}, entries.Select(Function(e) e.FormattedValue))
        Dim week = Decode(EntryFormat.Text, "24-01 (1 of 7)")
        Assert.Contains(week, Function(e) e.DisplayName = String.Format(DCRes.Global_TimestampLocal, TypeDescriptions.DescribeType(ValueKind.milliseconds_625)) AndAlso e.FormattedValue = "2023-07-01 00:00:00")
        ' A settings token whose text has no key:value pair is no token.
        Assert.False(New TokenParser().TryParse("1ABCDEFGH"))
    End Sub

    <Fact>
    Public Sub Encode_GivesEachOutputForm()
        Dim d As New Date(2023, 11, 14, 22, 13, 20)
        Assert.Equal("1700000000", Value(Encode(EntryFormat.Numeric, d), ValueKind.UnixSeconds))
        ' Int32.MaxValue itself still fits 32 bits.
        Dim last = Entry(Encode(EntryFormat.Numeric, New Date(2038, 1, 19, 3, 14, 7)), ValueKind.UnixSeconds)
        Assert.Equal("2147483647", last.Value)
        Assert.EndsWith("[Int32]", last.DisplayName)
        Assert.Equal("6553F100", Value(Encode(EntryFormat.HexBigEndian, d), ValueKind.UnixSeconds))
        Assert.Equal("00F15365", Value(Encode(EntryFormat.HexLittleEndian, d), ValueKind.UnixSeconds))
        Dim text = Encode(EntryFormat.Text, d)
        Assert.Equal("24-20 (4 of 7)", Value(text, ValueKind.milliseconds_625))
        Assert.Equal("4717DA01-6DC6", text.Single(Function(e) e.DisplayName = "Time UUID").Value)
    End Sub

    <Fact>
    Public Sub Validator_RejectsEmptyBadHexTooLongHexBadNumberAndBadText()
        Assert.False(New InputValidator(EntryFormat.Numeric).TryValidate(String.Empty))
        Assert.False(New InputValidator(EntryFormat.HexBigEndian).TryValidate("12G4"))
        Assert.False(New InputValidator(EntryFormat.HexBigEndian).TryValidate(New String("A"c, 18)))
        Assert.True(New InputValidator(EntryFormat.HexBigEndian).TryValidate(New String("A"c, 28)))
        Assert.False(New InputValidator(EntryFormat.Numeric).TryValidate("12a"))
        Assert.False(New InputValidator(EntryFormat.Text).TryValidate("hello"))
    End Sub

    <Fact>
    Public Sub Decode_FixedLengthKinds_SkipOtherLengthsAndByteOrders()
        Assert.Equal("2023-11-14 22:13:20", Rows(Decode(EntryFormat.HexBigEndian, "07E70B0E160D14"), ValueKind.BinaryDateUtc)(0))
        Assert.Empty(Rows(Decode(EntryFormat.HexLittleEndian, "07E70B0E160D14"), ValueKind.BinaryDateUtc))
        Assert.Empty(Rows(Decode(EntryFormat.HexBigEndian, "6553F101"), ValueKind.BinaryDateUtc))
    End Sub

    <Fact>
    Public Sub Dos_CentisecondByteCarriesTheOddSecondAndTheMilliseconds()
        Dim d As New Date(2000, 1, 1, 12, 0, 37, 500)
        Assert.Equal("9612602128", Value(Encode(EntryFormat.HexLittleEndian, d), ValueKind.DosCentiTimeDate))
        Dim name = TypeDescriptions.DescribeType(ValueKind.DosCentiTimeDate)
        Assert.Equal(d, Decode(EntryFormat.HexLittleEndian, "9612602128").First(Function(e) e.DisplayName.StartsWith(name)).Value)
    End Sub

    <Fact>
    Public Sub UnixTime_DateBefore1970_ComesBack()
        Dim encoded = Value(Encode(EntryFormat.HexBigEndian, New Date(1969, 12, 31, 23, 59, 59)), ValueKind.UnixTime)
        Assert.Equal("1969-12-31 23:59:59", Rows(Decode(EntryFormat.HexBigEndian, encoded), ValueKind.UnixTime)(0))
    End Sub

    <Fact>
    Public Sub Gps_CountsLeapSecondsBothWays()
        Dim entries = Decode(EntryFormat.Numeric, "1167264018")
        Assert.Equal("2017-01-01 00:00:00", Rows(entries, ValueKind.microseconds_49)(0))
        Assert.Equal({"2017-01-01 00:00:18"}, Rows(entries, ValueKind.GPSTime))
        Assert.Equal("1167264018", Value(Encode(EntryFormat.Numeric, New Date(2017, 1, 1)), ValueKind.microseconds_49))
    End Sub

    <Fact>
    Public Sub Decode_ValidUtcReadingGivesTwoRows_InvalidOneGivesOne()
        Dim entries = Decode(EntryFormat.Numeric, "1700000000")
        Assert.Equal(2, Rows(entries, ValueKind.UnixSeconds).Length)
        Dim ole = entries.Where(Function(e) e.DisplayName.StartsWith(TypeDescriptions.DescribeType(ValueKind.OADate))).ToList()
        Assert.Equal(ParseStatus.Failed, ole.Single().Status)
    End Sub

    <Fact>
    Public Sub Encode_LeavesOutUnavailableFormats()
        Dim d As New Date(2023, 11, 14, 22, 13, 20)
        Dim numeric = Encode(EntryFormat.Numeric, d)
        Assert.Null(Value(numeric, ValueKind.minutes))
        Assert.Null(Value(numeric, ValueKind.milliseconds_625))
        Assert.Null(Value(Encode(EntryFormat.HexLittleEndian, d), ValueKind.UnixTime))
        Assert.Null(Value(Encode(EntryFormat.Text, d), ValueKind.UnixSeconds))
        Assert.Null(Value(Encode(EntryFormat.Numeric, New Date(1975, 1, 1)), ValueKind.GPSTime))
        Assert.Empty(Encode(EntryFormat.Error, d))
    End Sub

End Class
