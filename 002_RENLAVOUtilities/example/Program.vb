Imports RENLAVO.Utilities
Imports RENLAVO.Utilities.Decoders.Twitter
Imports RENLAVO.Utilities.Encoders

''' <summary>
''' A few calls into the RENLAVO.Utilities library, each printing its result.
''' </summary>
Module Program

    Sub Main()
        Dim bytes As Byte() = RENLAVO.Utilities.BitConverter.ToByteArray("ABC")
        Console.WriteLine("Hex ""ABC"" -> bytes {0}", RENLAVO.Utilities.BitConverter.ToString(bytes))

        Dim size As New BinaryPrefixConverter(5368709120L)
        Console.WriteLine("5368709120 bytes -> {0} {1}", size.PrefixValue, size.BinaryPrefix)

        Dim guid As Guid = New GuidGenerator().GenerateTimeBasedGuid(New Date(2024, 1, 2, 3, 4, 5))
        Console.WriteLine("Version 1 GUID {0} -> time {1:yyyy-MM-dd HH:mm:ss}", guid, New GuidInformation(guid).Time)

        Dim flake As New Snowflake(1541815603606036480L)
        Console.WriteLine("Snowflake {0} -> {1:yyyy-MM-dd HH:mm:ss.fff} UTC", flake.Id, flake.Timestamp)

        Dim token As String = New Base64UrlEncoder().Encode(New Byte() {&HFB, &HFF, &H1})
        Console.WriteLine("Base64Url {0} -> {1}", token, RENLAVO.Utilities.BitConverter.ToString(New Base64UrlDecoder().Decode(token)))

        Console.WriteLine("BCD &H25 -> {0}", BinaryCodedDecimal.GetValue(&H25, True))
    End Sub

End Module
