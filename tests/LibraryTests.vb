Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports RENLAVO.Utilities
Imports RENLAVO.Utilities.Configuration
Imports RENLAVO.Utilities.Converters
Imports RENLAVO.Utilities.Cryptography
Imports RENLAVO.Utilities.Decoders.Twitter
Imports RENLAVO.Utilities.Encoders
Imports RENLAVO.Utilities.Extensions
Imports RENLAVO.Utilities.Patterns
Imports Hex = RENLAVO.Utilities.BitConverter

''' <summary>
''' Tests of the 002 library's public jobs and the rules they rest on.
''' </summary>
Public Class LibraryTests

#Region "BitConverter"

    <Fact>
    Public Sub BitConverter_HexTextAndBytesRoundTrip_AndSwapsByteOrder()
        Dim bytes As Byte() = Hex.ToByteArray("00A1ff")
        Assert.Equal(New Byte() {&H0, &HA1, &HFF}, bytes)
        Assert.Equal("00A1FF", Hex.ToString(bytes))
        Assert.True(Hex.IsHexString("09afAF"))
        Assert.Equal(&H3412US, Hex.SwapEndian(&H1234US))
        Assert.Equal(&H44332211UI, Hex.SwapEndian(&H11223344UI))
        Assert.Equal(New Byte() {3, 2, 1}, Hex.SwapEndian(New Byte() {1, 2, 3}))
        ' The pattern matches just after the bytes.
        Assert.Equal(5, Text.RegularExpressions.Regex.Match("abc" & Chr(10) & Chr(11) & "z", Hex.ToRegex(New Byte() {&HA, &HB})).Index)
    End Sub

    <Fact>
    Public Sub BitConverter_OddDigitCountGetsLeadingZero_InvalidTextGivesNothing()
        Assert.Equal(New Byte() {&HA, &HBC}, Hex.ToByteArray("ABC"))
        Assert.Null(Hex.ToByteArray("0x12"))
        Assert.Null(Hex.ToByteArray("GG"))
        Assert.Null(Hex.ToByteArray(""))
        Assert.False(Hex.IsHexString("12 34"))
        Assert.False(Hex.IsHexString(Nothing))
        Assert.Equal(String.Empty, Hex.ToString(Nothing))
    End Sub

#End Region

#Region "Patterns, date patterns, Snowflake, sizes"

    Private NotInheritable Class OneInstance
        Inherits SingletonBase(Of OneInstance)
        Private Sub New()
        End Sub
    End Class

    Private NotInheritable Class FailingInstance
        Inherits SingletonBase(Of FailingInstance)
        Private Sub New()
            Throw New IOException()
        End Sub
    End Class

    <Fact>
    Public Sub SingletonBase_GivesOneInstance_AndNamesTheTypeWhenCreationFails()
        Assert.NotNull(OneInstance.Instance)
        Assert.Same(OneInstance.Instance, OneInstance.Instance)
        Dim ex As InvalidOperationException = Assert.Throws(Of InvalidOperationException)(Function() FailingInstance.Instance)
        Assert.Contains(NameOf(FailingInstance), ex.Message)
    End Sub

    <Fact>
    Public Sub DateTimePatterns_AreDistinctAndIncludeTheAddedPatterns()
        Dim patterns As String() = DateTimePatterns.GetAllDateTimePatterns()
        Assert.Contains("yyyy-MM-dd", patterns)
        Assert.Contains("EEE MMM dd HH:mm:ss yyyy", patterns)
        Assert.Equal(patterns.Length, patterns.Distinct().Count())
    End Sub

    <Fact>
    Public Sub Snowflake_SplitsTheIdAndDatesItFromTheTwitterEpoch()
        Dim id As Long = (1000L << 22) Or (3L << 17) Or (5L << 12) Or 7L
        Dim s As New Snowflake(id)
        Assert.True(s.IsValid)
        Assert.Equal(1000L, s.Milliseconds)
        Assert.Equal(3, s.DataCenterId)
        Assert.Equal(5, s.WorkerId)
        Assert.Equal(7, s.SequenceNumber)
        Assert.Equal(New DateTime(2010, 11, 4, 1, 42, 55, 657, DateTimeKind.Utc), s.Timestamp)
    End Sub

    <Fact>
    Public Sub BinaryPrefixConverter_PicksTheLargestPrefix_AndMultipliesBack()
        Dim c As New BinaryPrefixConverter(1536L)
        Assert.Equal(BinaryPrefix.Kilobyte, c.BinaryPrefix)
        Assert.Equal(1L, c.PrefixValue)
        Assert.Equal(BinaryPrefix.Byte, New BinaryPrefixConverter(-5L).BinaryPrefix)
        Assert.Equal(2097152L, New BinaryPrefixConverter(2L, BinaryPrefix.Megabyte).Value)
    End Sub

#End Region

#Region "Small helpers"

    <Fact>
    Public Sub ConvertNullable_KeepsNothing_AndConvertsValues()
        Assert.False(ConvertNullable.ToInt32(Nothing).HasValue)
        Assert.Equal(42, ConvertNullable.ToInt32("42").Value)
        Assert.Equal(2L, ConvertNullable.ToInt64(2.5).Value)
    End Sub

    <Fact>
    Public Sub DataFormat_RequiresIsTrueWhenTheConditionFails()
        Assert.True(DataFormat.Requires(False))
        Assert.False(DataFormat.Requires(True))
    End Sub

    <Fact>
    Public Sub BufferedStreamSearcher_FindsTheFirstOccurrence()
        Using ms As New MemoryStream(New Byte() {1, 2, 3, 2, 3})
            Dim searcher As New BufferedStreamSearcher(ms)
            Assert.Equal(1, searcher.IndexOfSequence(New Byte() {2, 3}))
            Assert.Equal(-1, searcher.IndexOfSequence(New Byte() {3, 1}))
        End Using
    End Sub

    <Fact>
    Public Sub DebugHelper_DumpsDataIntoAFolderItCreates()
        Dim folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Try
            DebugHelper.DumpData(folder, "a.bin", New Byte() {1, 2})
            Assert.Equal(New Byte() {1, 2}, File.ReadAllBytes(Path.Combine(folder, "a.bin")))
            Assert.StartsWith(Path.Combine(folder, "Debug."), DebugHelper.GetLogFullPath(folder))
            Using reader As New BinaryReader(New MemoryStream(Enumerable.Range(0, 200).Select(Function(i) CByte(i)).ToArray()))
                DebugHelper.DumpBytes(reader, 100, 8, Path.Combine(folder, "dump.txt"))
            End Using
            Assert.Equal("5C 5D 5E 5F 60 61 62 63 64 65 66 67, 100", File.ReadAllLines(Path.Combine(folder, "dump.txt")).Single())
            Assert.Contains("- Count: 2", DebugHelper.PrintObject(New List(Of Integer) From {1, 2}))
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub PropertySetEntry_PrintsGuidAndHexOffset()
        Dim e As New PropertySetEntry With {.FMTID = Guid.Empty, .Offset = 48}
        Assert.Equal("{00000000-0000-0000-0000-000000000000} : 30", e.ToString())
    End Sub

#End Region

#Region "Cryptography"

    Private Shared ReadOnly Plain As Byte() = Encoding.ASCII.GetBytes("what do ya want for nothing?")

    <Fact>
    Public Sub AesCrypto_DecryptsWhatItEncrypted()
        Using c As New AesCrypto("password", Encoding.ASCII.GetBytes("saltsalt"))
            Dim cipher As Byte() = c.EncryptBytes(Plain)
            Assert.Equal(32, cipher.Length)
            Assert.Equal(Plain, c.DecryptBytes(cipher))
        End Using
    End Sub

    <Fact>
    Public Sub AesManaged_RoundTrips_AndRejectsAWrongKeySize()
        Using c As New RENLAVO.Utilities.Cryptography.AesManaged(New Byte(31) {}, New Byte(15) {})
            Dim cipher As Byte() = c.Encrypt(Plain)
            Assert.Equal(32, cipher.Length)
            Assert.Equal(Plain, c.Decrypt(cipher))
        End Using
        Assert.Throws(Of ArgumentException)(Function() New RENLAVO.Utilities.Cryptography.AesManaged(New Byte(15) {}, New Byte(15) {}))
    End Sub

    <Fact>
    Public Sub RC4Managed_MatchesTheKnownVector()
        Using c As New RC4Managed(Encoding.ASCII.GetBytes("Key"))
            Dim cipher As Byte() = c.Encrypt(Encoding.ASCII.GetBytes("Plaintext"))
            Assert.Equal("BBF316E8D940AF0AD3", Hex.ToString(cipher))
            Assert.Equal("Plaintext", Encoding.ASCII.GetString(c.Decrypt(cipher)))
        End Using
    End Sub

    <Fact>
    Public Sub TripleDESCrypto_DecryptsStandardTripleDesCbc()
        Dim key As Byte() = Enumerable.Range(1, 24).Select(Function(i) CByte(i)).ToArray()
        Dim iv As Byte() = New Byte(7) {}
        Dim cipher As Byte()
        Using tdes As New TripleDESCryptoServiceProvider With {.Key = key, .IV = iv, .Mode = CipherMode.CBC}
            cipher = tdes.CreateEncryptor().TransformFinalBlock(Plain, 0, Plain.Length)
        End Using
        Using c As New TripleDESCrypto(key, iv)
            Assert.Equal(Plain, c.DecryptBytes(cipher))
        End Using
    End Sub

    <Fact>
    Public Sub Hashing_MatchesKnownVectors_AndUsesTheSharedKeys()
        ' RFC 4231 test case 2 and FIPS 180 "abc".
        Assert.Equal("5BDCC146BF60754E6A042426089575C75A003F089D2739839DEC58B964EC3843",
                     Hex.ToString(Hashing.HMACSHA256(Plain, Encoding.ASCII.GetBytes("Jefe"))))
        Assert.Equal("A9993E364706816ABA3E25717850C26C9CD0D89D", Hex.ToString(Hashing.SHA1(Encoding.ASCII.GetBytes("abc"))))
        Dim saved As Byte() = HashKeys.Md5Key
        Try
            HashKeys.Md5Key = Encoding.ASCII.GetBytes("Jefe")
            Assert.Equal(Hashing.HMACMD5(Plain, HashKeys.Md5Key), Hashing.HMACMD5(Plain))
        Finally
            HashKeys.Md5Key = saved
        End Try
    End Sub

#End Region

#Region "Gaps filled for the app"

    <Fact>
    Public Sub Extensions_ArrayIsNullOrEmpty_AndCharIsHexDigit()
        Assert.True(CType(Nothing, Byte()).IsNullOrEmpty())
        Assert.True(New Byte() {}.IsNullOrEmpty())
        Assert.False(New Byte() {0}.IsNullOrEmpty())
        Assert.True("0"c.IsHexDigit() AndAlso "f"c.IsHexDigit() AndAlso "F"c.IsHexDigit())
        Assert.False("g"c.IsHexDigit() OrElse "-"c.IsHexDigit())
    End Sub

    <Fact>
    Public Sub BinaryCodedDecimal_DigitsPerNibble_InBothNibbleOrders()
        Assert.Equal(25, BinaryCodedDecimal.GetValue(&H25, True))
        Assert.Equal(25, BinaryCodedDecimal.GetValue(&H52, False))
        Assert.Equal(CByte(&H59), BinaryCodedDecimal.SetValue(59, True))
        Assert.Equal(CByte(&H95), BinaryCodedDecimal.SetValue(59, False))
        Assert.Equal(2024, BinaryCodedDecimal.GetValue(CShort(&H2024)))
        Assert.Equal(&H2024, BinaryCodedDecimal.SetValue(2024))
        ' The app reads the four-digit year as a swapped Int16, which is negative from &H8000 up.
        Assert.Equal(9999, BinaryCodedDecimal.GetValue(Hex.SwapEndian(System.BitConverter.ToInt16(New Byte() {&H99, &H99}, 0))))
    End Sub

    <Fact>
    Public Sub BinaryCodedDecimal_TimeZoneByteCountsQuarterHours_WithASignBit()
        Dim zone As TimeZoneInfo = TimeZoneInfo.CreateCustomTimeZone("T", TimeSpan.FromMinutes(-330), "T", "T")
        Dim b As Byte = BinaryCodedDecimal.SetTimeZoneOffset(New Date(2024, 1, 1), zone, True)
        Assert.Equal(CByte(&H80 Or &H22), b)
        Assert.Equal(TimeSpan.FromMinutes(-330), BinaryCodedDecimal.GetTimeZoneOffset(b, True))
        Dim swapped As Byte = BinaryCodedDecimal.SetTimeZoneOffset(New Date(2024, 1, 1), TimeZoneInfo.Utc, False)
        Assert.Equal(TimeSpan.Zero, BinaryCodedDecimal.GetTimeZoneOffset(swapped, False))
        Assert.Equal(TimeSpan.FromHours(9), BinaryCodedDecimal.GetTimeZoneOffset(&H63, False))
    End Sub

    <Fact>
    Public Sub Int64Converter_OverlaysTheTwoHalves()
        Dim c As Int64Converter
        c.Int64 = 4294967298L
        Assert.Equal(2UI, c.UInt32Low)
        Assert.Equal(1UI, c.UInt32High)
        c.UInt32High = &HFFFFFFFFUI
        Assert.Equal(-4294967294L, c.Int64)
    End Sub

    <Fact>
    Public Sub Base64Url_UsesUrlCharacters_AndRestoresThePadding()
        Assert.Equal("-_8", New Base64UrlEncoder().Encode(New Byte() {&HFB, &HFF}))
        Dim decoder As RENLAVO.Utilities.Encoders.Decoder = New Base64UrlDecoder()
        Assert.Equal(New Byte() {&HFB, &HFF}, decoder.Decode("-_8"))
        Assert.Equal(New Byte() {1}, decoder.Decode("AQ"))
        Assert.Equal(New Byte() {1}, decoder.Decode("AQ=="))
        Assert.Equal(New Byte() {1, 2, 3}, decoder.Decode("AQID"))
        Assert.Throws(Of FormatException)(Sub() decoder.Decode("AQIDB"))
    End Sub

    <Fact>
    Public Sub GuidInformation_ReadsTheTimeOfAVersion1Guid()
        ' The version 1 example of RFC 9562 (A.1): 2022-02-22 19:22:22 UTC.
        Dim g As New Guid("C232AB00-9414-11EC-B3C8-9F6BDECED846")
        Dim expected As New DateTime(2022, 2, 22, 19, 22, 22, DateTimeKind.Utc)
        Assert.Equal(expected, New GuidInformation(g).Time)
        Assert.Equal(expected, New GuidInformation(g.ToByteArray()).Time)
        Assert.ThrowsAny(Of ArgumentException)(Function() New GuidInformation(New Byte(3) {}))
    End Sub

    <Fact>
    Public Sub GuidGenerator_WritesTheTimeVersionAndVariant()
        Dim t As DateTime = New DateTime(2024, 5, 6, 7, 8, 9, DateTimeKind.Utc).AddTicks(1234567)
        Dim g As Guid = New GuidGenerator().GenerateTimeBasedGuid(t)
        Assert.Equal(t, New GuidInformation(g).Time)
        Dim text As String = g.ToString()
        Assert.Equal("1"c, text(14))
        Assert.Contains(CStr(text(19)), "89ab")
    End Sub

    <Fact>
    Public Sub EnvironmentHelper_DebugInfoHoldsTheTime_AndListsAssembliesWhenDetailed()
        Dim t As New DateTime(2024, 5, 6, 7, 8, 9)
        Dim brief As String = EnvironmentHelper.GetDebugAppInfo(t, False)
        Dim detailed As String = EnvironmentHelper.GetDebugAppInfo(t, True)
        Assert.Contains(t.ToString("o"), brief)
        Assert.Contains(EnvironmentHelper.GetArchitectureInfo(), brief)
        Assert.DoesNotContain(GetType(Assert).Assembly.FullName, brief)
        Assert.Contains(GetType(Assert).Assembly.FullName, detailed)
    End Sub

    <Fact>
    Public Sub XmlConfig_GivesDefaultsForMissingKeys_AndASecondInstanceReadsWhatTheFirstWrote()
        ' Under Mono the application-data folder is $XDG_CONFIG_HOME; pointing it at a temporary
        ' folder keeps the test from touching the user's settings.
        Dim folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Dim saved As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", folder)
        Try
            Dim first As New XmlConfig()
            Assert.Equal("none", first.GetString("Missing", "none"))
            Assert.Equal(7, first.GetInt32("Missing", 7))
            first.SetValue("Text", "a<b")
            first.SetValue("Number", 42)
            Dim second As New XmlConfig()
            Assert.Equal("a<b", second.GetString("Text", Nothing))
            Assert.Equal(42, second.GetInt32("Number", 0))
            Assert.Equal(5, second.GetInt32("Text", 5))
            Assert.True(Directory.Exists(Path.Combine(folder, second.CompanyFolder, second.ProductFolder)))
        Finally
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", saved)
            If Directory.Exists(folder) Then Directory.Delete(folder, True)
        End Try
    End Sub

#End Region

End Class
