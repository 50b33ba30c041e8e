Option Strict On
Option Explicit On

Imports System.Globalization
Imports System.Net
Imports System.Runtime.InteropServices
Imports System.Text
Imports RENLAVO.Utilities.Extensions

''' <summary>
''' Provides a utility for converting between byte arrays and primitive data types.
''' </summary>
Public Class BitConverter

#Region "Methods"

    ''' <summary>
    ''' Fills the array with the provided value.
    ''' </summary>
    ''' <param name="value">The byte value with which to fill the array.</param>
    ''' <param name="count">The element count of the array to instantiate.</param>
    ''' <returns>System.Byte[][].</returns>
    Public Shared Function FillArray(value As Byte, count As Integer) As Byte()
        ' A count of zero yields an empty array, because the upper bound becomes -1.
        Dim buffer(count - 1) As Byte
        For i As Integer = 0 To count - 1
            buffer(i) = value
        Next 'i
        Return buffer
    End Function


    ''' <summary>
    ''' Gets the length of string in bytes when encoded with the provided encoding.
    ''' </summary>
    ''' <param name="value">The string.</param>
    ''' <param name="encoding">The encoding with which to encode the string into bytes.</param>
    ''' <returns>System.Int32.</returns>
    Public Shared Function GetByteLengthFromString(value As String, encoding As Encoding) As Int32
        ' Null or empty input returns 0 before the encoding is used, so encoding may be
        ' Nothing in that case.
        If String.IsNullOrEmpty(value) Then Return 0
        Return encoding.GetByteCount(value)
    End Function

    ''' <summary>
    ''' Determines whether the string contains only hexadecimal characters.
    ''' </summary>
    ''' <param name="hexString">The hexstring.</param>
    ''' <returns><c>true</c> if all of the chars in the string are hexadecimal characters; otherwise, <c>false</c>.</returns>
    Public Shared Function IsHexString(hexString As String) As Boolean
        If String.IsNullOrEmpty(hexString) Then Return False
        ' After upper-casing, only the 48-57 and 65-70 ranges can match.
        hexString = hexString.ToUpperInvariant
        For Each c As Char In hexString
            Select Case Convert.ToInt32(c)
                Case 48 To 57, 65 To 70, 97 To 102
                    'OK
                Case Else
                    Return False
            End Select 'code
        Next 'c
        Return True
    End Function

    ''' <summary>
    ''' Determines whether the string contains only numeric characters.
    ''' </summary>
    ''' <param name="numericString">The numeric string.</param>
    ''' <returns><c>true</c> if all of the chars in the string are numeric characters; otherwise, <c>false</c>.</returns>
    Public Shared Function IsNumeric(numericString As String) As Boolean
        If String.IsNullOrEmpty(numericString) Then Return False
        For Each c As Char In numericString
            Select Case Convert.ToInt32(c)
                ' Commas, minus signs and periods pass as well as digits. The string is not
                ' checked to be a well-formed number.
                Case 44, 45, 46, 48 To 57
                    'OK
                Case Else
                    Return False
            End Select 'code
        Next 'c
        Return True
    End Function

    ''' <summary>
    ''' Pads the hexadecimal string on the little endian (right) side with the '0' character such that  the hex string represents the specified number of bits.
    ''' </summary>
    ''' <param name="hexString">The hex string.</param>
    ''' <param name="bitCount">The bit count.</param>
    ''' <returns>a hexadecimal string, padded to the length necessary to express the specified bit count.</returns>
    Public Shared Function PadToBits(hexString As String, bitCount As Integer, Optional isLittleEndian As Boolean = True) As String
        ' Each hex digit is 4 bits, so bitCount \ 4 is the target digit count. For 16 bits,
        ' "AB" becomes "AB00" little endian or "00AB" big endian. hexString must be non-null
        ' and no longer than that target; otherwise the count goes negative and New String
        ' throws ArgumentOutOfRangeException.
        Dim hexStringCount As Integer = (bitCount \ 4) - hexString.Length
        If isLittleEndian Then
            'when little endian (default), we pad the low order digits with '0' by simply appending the 0s
            hexString &= New String("0"c, hexStringCount)
        Else
            'when big endian, pad the hi order digit: insert them (zero-pad) at the beginning of the string
            hexString = New String("0"c, hexStringCount) & hexString
        End If

        Return hexString
    End Function

    ''' <summary>
    ''' Swaps the bytes order in an integer value.
    ''' </summary>
    ''' <param name="value">The original value.</param>
    ''' <returns>System.Int16.</returns>
    <CLSCompliant(False)>
    Public Shared Function SwapEndian(value As Int16) As Int16
        Return IPAddress.HostToNetworkOrder(value)
    End Function

    ''' <summary>
    ''' Swaps the bytes order in an integer value.
    ''' </summary>
    ''' <param name="value">The original value.</param>
    ''' <returns>System.Int32.</returns>
    Public Shared Function SwapEndian(value As Int32) As Int32
        Return IPAddress.HostToNetworkOrder(value)
    End Function

    ''' <summary>
    ''' Swaps the bytes order in an integer value.
    ''' </summary>
    ''' <param name="value">The original value.</param>
    ''' <returns>System.Int64.</returns>
    <CLSCompliant(False)>
    Public Shared Function SwapEndian(value As Int64) As Int64
        Return IPAddress.HostToNetworkOrder(value)
    End Function

    ''' <summary>
    ''' Swaps the bytes order in an unsigned integer value.
    ''' </summary>
    ''' <param name="value">The original value.</param>
    ''' <returns>System.UInt16.</returns>
    <CLSCompliant(False)>
    Public Shared Function SwapEndian(value As UInt16) As UInt16
        ' Each byte is isolated by a shift and mask, then the two are recombined. For example,
        ' &H1234 becomes &H3412.
        Return CUShort(((value >> 8) And &HFF) Or ((value << 8) And &HFF00))
    End Function

    ''' <summary>
    ''' Swaps the bytes order in an unsigned integer value.
    ''' </summary>
    ''' <param name="value">The original value.</param>
    ''' <returns>System.UInt32.</returns>
    <CLSCompliant(False)>
    Public Shared Function SwapEndian(value As UInt32) As UInt32
        ' Each term moves one byte to its mirrored position, and its mask drops the other
        ' bytes. For example, &H11223344 becomes &H44332211.
        Return ((value >> 24) And &HFFUI) Or ((value >> 8) And &HFF00UI) Or ((value << 8) And &HFF0000UI) Or ((value << 24) And &HFF000000UI)
    End Function

    ''' <summary>
    ''' Swaps the bytes order in an unsigned integer value.
    ''' </summary>
    ''' <param name="value">The original value.</param>
    ''' <returns>System.UInt64.</returns>
    <CLSCompliant(False)>
    Public Shared Function SwapEndian(value As UInt64) As UInt64
        ' Same pattern over eight bytes: byte k moves to byte 7 - k. For example,
        ' &H0102030405060708 becomes &H0807060504030201.
        Return ((value >> 56) And &HFFUL) Or ((value >> 40) And &HFF00UL) Or ((value >> 24) And &HFF0000UL) Or
            ((value >> 8) And &HFF000000UL) Or ((value << 8) And &HFF00000000UL) Or
            ((value << 24) And &HFF0000000000UL) Or ((value << 40) And &HFF000000000000UL) Or ((value << 56) And &HFF00000000000000UL)
    End Function

    ''' <summary>
    ''' Swaps the bytes order in a buffer.
    ''' </summary>
    ''' <param name="buffer">The original buffer.</param>
    ''' <returns> The byte array representing the input buffer with the bytes order swapped (MSB to LSB). </returns>
    Public Shared Function SwapEndian(buffer As Byte()) As Byte()
        ' This returns a new array and leaves the input untouched, unlike ReverseBytes, which
        ' works in place. A null buffer throws.
        Dim length As Integer = buffer.Length - 1
        Dim v As Byte() = New Byte((length + 1) - 1) {}
        For i As Integer = 0 To length
            v(i) = buffer(length - i)
        Next
        Return v
    End Function

    ''' <summary>
    ''' Swaps the nibbles of a byte value.
    ''' </summary>
    ''' <param name="value">The original value.</param>
    ''' <returns>The original value with the high-order and low-order nibbles swapped.</returns>
    Public Shared Function SwapNibbles(value As Byte) As Byte
        ' The low nibble moves up and the high nibble moves down, so &HA5 becomes &H5A.
        Return CByte((((value And &HF) << 4) Or ((value And &HF0) >> 4)))
    End Function

    ''' <summary>
    ''' Converts an ANSI byte array to a string.
    ''' </summary>
    ''' <param name="value">The buffer.</param>
    ''' <param name="codePage">The code page.</param>
    ''' <returns>System.String.</returns>
    Public Shared Function ToAnsiString(value As Byte(), codePage As Integer) As String
        If value.IsNullOrEmpty Then Return String.Empty
        Dim s As String = Encoding.GetEncoding(codePage).GetString(value)
        If String.IsNullOrEmpty(s) Then Return String.Empty
        ' Trim removes NUL characters only at the two ends. NULs inside the text are kept.
        Return s.Trim(ControlChars.NullChar)
    End Function

    ''' <summary>
    ''' Converts part of an ANSI buffer to a string.
    ''' </summary>
    ''' <param name="value">The buffer.</param>
    ''' <param name="count">The number of bytes to convert.</param>
    ''' <param name="codePage">The code page.</param>
    ''' <returns>System.String.</returns>
    Public Shared Function ToAnsiString(value() As Byte, count As Integer, codePage As Integer) As String
        If value.IsNullOrEmpty Then Return String.Empty
        ' Count is clamped to the buffer length so GetString cannot read past the end.
        If count > value.Length Then
            count = value.Length
        End If
        Dim s As String = Encoding.GetEncoding(codePage).GetString(value, 0, count)
        If String.IsNullOrEmpty(s) Then Return String.Empty
        Return s.Trim(ControlChars.NullChar)
    End Function

    ''' <summary>
    ''' Converts the specified string to an integer value.
    ''' </summary>
    ''' <param name="hexString">The hex string.</param>
    ''' <returns>Byte.</returns>
    Public Shared Function ToByte(hexString As String) As Byte
        ' When TryParse fails, value stays 0, so invalid input and "0" give the same result.
        ' HexNumber also rejects a "0x" prefix.
        Dim value As Byte
        Byte.TryParse(hexString, NumberStyles.HexNumber, Nothing, value)
        Return value
    End Function

    ''' <summary>
    ''' Converts the string to a byte array.
    ''' </summary>
    ''' <param name="hexString">The string.</param>
    ''' <returns>System.Byte[][].</returns>
    Public Shared Function ToByteArray(hexString As String) As Byte()
        Try
            If String.IsNullOrEmpty(hexString) Then Return Nothing
            If Not IsHexString(hexString) Then Return Nothing
            ' An odd digit count gets a leading zero so the digits pair up from the right. For
            ' example, "ABC" becomes "0ABC", giving {&H0A, &HBC}.
            If hexString.Length Mod 2 <> 0 Then
                hexString = "0" & hexString
            End If
            Dim count As Integer = hexString.Length
            Dim buffer As Byte() = New Byte((count \ 2) - 1) {}
            For i As Integer = 0 To count - 1 Step 2
                buffer(i \ 2) = Convert.ToByte(hexString.Substring(i, 2), 16)
            Next 'i
            Return buffer
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Converts the specified string to an integer value.
    ''' </summary>
    ''' <param name="hexString">The hex string.</param>
    ''' <returns>a 16-bit signed integer</returns>
    <CLSCompliant(False)>
    Public Shared Function ToInt16(hexString As String) As Int16
        Dim value As Int16
        ' With HexNumber, a signed parse reads the digits as two's complement: "FFFF" gives
        ' -1. Failure leaves 0.
        Int16.TryParse(hexString, NumberStyles.HexNumber, Nothing, value)
        Return value
    End Function

    ''' <summary>
    ''' Converts the specified string to an integer value.
    ''' </summary>
    ''' <param name="hexString">The hex string.</param>
    ''' <returns>a 32-bit signed integer</returns>
    Public Shared Function ToInt32(hexString As String) As Int32
        Dim value As Int32
        ' "FFFFFFFF" parses to -1. An unparsable string returns 0.
        Int32.TryParse(hexString, NumberStyles.HexNumber, Nothing, value)
        Return value
    End Function

    ''' <summary>
    ''' Converts the specified string to an integer value.
    ''' </summary>
    ''' <param name="hexString">The hex string.</param>
    ''' <returns>a 64-bit signed integer</returns>
    <CLSCompliant(False)>
    Public Shared Function ToInt64(hexString As String) As Int64
        Dim value As Int64
        Int64.TryParse(hexString, NumberStyles.HexNumber, Nothing, value)
        Return value
    End Function

    ''' <summary>
    ''' Converts two unsigned 32-bit integers to a 64-bit integer.
    ''' </summary>
    ''' <param name="lowPart">The low 32 bits</param>
    ''' <param name="hiPart">The high 32 bits</param>
    ''' <returns>System.Int64.</returns>
    Public Shared Function ToInt64(lowPart As UInt32, hiPart As UInt32) As Int64
        Dim value As Int64
        ' The shift happens after widening to Long, so the high word lands in bits 32-63. For
        ' example, hi 1 and low 2 give 4294967298.
        value += CLng(hiPart) << 32
        value += lowPart
        Return value
    End Function

    ''' <summary>
    ''' Converts a byte array into a regular expression string.
    ''' </summary>
    ''' <param name="buffer">The buffer.</param>
    ''' <returns>System.String.</returns>
    Public Shared Function ToRegex(buffer As Byte()) As String
        If buffer Is Nothing OrElse buffer.Length = 0 Then Return String.Empty
        ' The pattern is wrapped in a lookbehind, so a match is zero-width and sits just after
        ' the byte sequence.
        Return String.Format("(?<=\x{0})", System.BitConverter.ToString(buffer).Replace("-", "\x"))
    End Function

    ''' <summary>
    ''' Converts the specified string to a signed integer value.
    ''' </summary>
    ''' <param name="hexString">The hex string.</param>
    ''' <returns>a signed byte</returns>
    <CLSCompliant(False)>
    Public Shared Function ToSByte(hexString As String) As SByte
        Dim value As SByte
        SByte.TryParse(hexString, NumberStyles.HexNumber, Nothing, value)
        Return value
    End Function

    ''' <summary>
    ''' Converts a byte array to a hexadecimal string.
    ''' </summary>
    ''' <param name="buffer">The buffer.</param>
    ''' <returns>a string of hexadecimal characters</returns>
    Public Overloads Shared Function ToString(buffer As Byte()) As String
        If buffer Is Nothing OrElse buffer.Length = 0 Then Return String.Empty
        ' System.BitConverter gives "0A-FF". Removing the dashes leaves upper-case pairs such
        ' as "0AFF".
        Return System.BitConverter.ToString(buffer).Replace("-", String.Empty)
    End Function

    ''' <summary>
    ''' Converts two 16-bit unsigned integers into a 32-bit unsigned integer.
    ''' </summary>
    ''' <param name="p1">The hi-order portion of the 32-bit value.</param>
    ''' <param name="p2">The lo-order portion of the 32-bit value.</param>
    ''' <returns>System.UInt32.</returns>
    <CLSCompliant(False)>
    Public Shared Function ToUint32(p1 As UInt16, p2 As UInt16) As UInt32
        Dim value As UInt32
        ' p1 is widened before shifting. Shifting a UInt16 by 16 would be masked to a shift of
        ' 0. For example, &H1234 and &H5678 give &H12345678.
        value += CUInt(p1) << 16
        value += p2
        Return value
    End Function

    ''' <summary>
    ''' Converts the specified string to an integer value.
    ''' </summary>
    ''' <param name="hexString">The hex string.</param>
    ''' <returns>a 32-bit unsigned integer</returns>
    <CLSCompliant(False)>
    Public Shared Function ToUint32(hexString As String) As UInt32
        Dim value As UInt32
        UInt32.TryParse(hexString, NumberStyles.HexNumber, Nothing, value)
        Return value
    End Function

    ''' <summary>
    ''' Converts four 16-bit unsigned integers into a 64-bit unsigned integer.
    ''' </summary>
    ''' <param name="p1">The first 16-bits of the 64-bit value.</param>
    ''' <param name="p2">The second 16-bits of the 64-bit value.</param>
    ''' <param name="p3">The third 16-bits of the 64-bit value.</param>
    ''' <param name="p4">The fourth 16-bits of the 64-bit value.</param>
    ''' <returns>System.UInt64.</returns>
    <CLSCompliant(False)>
    Public Shared Function ToUint64(p1 As UInt16, p2 As UInt16, p3 As UInt16, p4 As UInt16) As UInt64
        Dim value As UInt64
        ' Each part is widened to UInt64 before shifting, so the shift counts 48, 32 and 16
        ' take effect. p1 supplies the most significant 16 bits.
        value += (CULng(p1) << 48)
        value += (CULng(p2) << 32)
        value += (CULng(p3) << 16)
        value += p4
        Return value
    End Function

    ''' <summary>
    ''' Converts the specified string to an integer value.
    ''' </summary>
    ''' <param name="hexString">The hex string.</param>
    ''' <returns>a 64-bit unsigned integer</returns>
    <CLSCompliant(False)>
    Public Shared Function ToUint64(hexString As String) As UInt64
        Dim value As UInt64
        UInt64.TryParse(hexString, NumberStyles.HexNumber, Nothing, value)
        Return value
    End Function

    ''' <summary>
    ''' Converts two unsigned 32-bit integers to a 64-bit unsigned integer.
    ''' </summary>
    ''' <param name="highPart">The high 32 bits</param>
    ''' <param name="lowPart">The low 32 bits</param>
    ''' <returns>System.UInt64.</returns>
    <CLSCompliant(False)>
    Public Shared Function ToUint64(highPart As UInt32, lowPart As UInt32) As UInt64
        Dim value As UInt64
        ' When the high part is zero, the result is just lowPart, the same value the shifted
        ' Or would give.
        If highPart = 0UL Then
            value = lowPart
        Else
            value = (CULng(highPart) << 32) Or lowPart
        End If
        Return value
    End Function

    ''' <summary>
    ''' Converts a unicode byte array to a string.
    ''' </summary>
    ''' <param name="value">The array.</param>
    ''' <returns>System.String.</returns>
    Public Shared Function ToUnicodeString(value() As Byte) As String
        If value.IsNullOrEmpty Then Return String.Empty
        ' Encoding.Unicode is UTF-16 little endian. Leading and trailing NUL characters are
        ' trimmed from the result.
        Dim s As String = Encoding.Unicode.GetString(value)
        If String.IsNullOrEmpty(s) Then Return String.Empty
        Return s.Trim(ControlChars.NullChar)
    End Function

    ''' <summary>
    ''' Converts part of a Unicode buffer into a Unicode string.
    ''' </summary>
    ''' <param name="value">The value.</param>
    ''' <param name="startIndex">The start index.</param>
    ''' <param name="length">The length.</param>
    ''' <returns>System.String.</returns>
    Public Shared Function ToUnicodeString(value() As Byte, startIndex As Integer, length As Integer) As String
        ' This overload has no null check and no NUL trimming, so it returns the decoded
        ' characters as they are.
        Return Encoding.Unicode.GetString(value, startIndex, length)
    End Function

    ''' <summary>
    ''' Converts a big endian unicode byte array to a string.
    ''' </summary>
    ''' <param name="value">The value.</param>
    ''' <returns>System.String.</returns>
    Public Shared Function ToUnicodeStringBE(value() As Byte) As String
        If value.IsNullOrEmpty Then Return String.Empty
        ' The arguments select big endian, no byte order mark, and no exception on invalid
        ' bytes.
        Dim bigEndian As UnicodeEncoding = New UnicodeEncoding(True, False, False)
        Dim s As String = bigEndian.GetString(value)
        If String.IsNullOrEmpty(s) Then Return String.Empty
        Return s.Trim(ControlChars.NullChar)
    End Function

    ''' <summary>
    ''' Converts a UTF8 byte array to a string, up to the first null character.
    ''' </summary>
    ''' <param name="value">The value.</param>
    ''' <returns>System.String.</returns>
    Public Shared Function ToUTF8String(value() As Byte) As String
        ' This overload cuts the text at the first NUL instead of trimming, so text after an
        ' embedded NUL is dropped. A null array throws from GetString.
        Dim s As String = Encoding.UTF8.GetString(value)
        If s.Contains(ControlChars.NullChar) Then
            Dim i As Integer = s.IndexOf(ControlChars.NullChar)
            Return s.Substring(0, i)
        Else
            Return s
        End If
    End Function

#Region " Extended Methods "

#Region " Local Endian/Big Endian (Network Order) Methods "

    ''' <summary>
    ''' Converts the bytes at the offset, in network order (big-endian), to a signed integer.
    ''' </summary>
    <CLSCompliant(False)>
    Public Shared Function ToInt16BigEndian(buffer() As Byte, offset As Integer) As Int16
        ' Each step shifts in the next byte, so {&H01, &H02} gives &H0102, which is 258. The
        ' shift stays 16-bit, so a first byte of &H80 or more gives a negative result. The
        ' buffer needs two bytes from offset, or it throws IndexOutOfRangeException.
        Dim v As Int16
        For i As Integer = 0 To 1
            v = CShort((v << 8) Or buffer(offset + i))
        Next
        Return v
    End Function

    ''' <summary>
    ''' Converts the bytes at the offset, in network order (big-endian), to an unsigned integer.
    ''' </summary>
    <CLSCompliant(False)>
    Public Shared Function ToUInt16BigEndian(buffer() As Byte, offset As Integer) As UInt16
        Dim v As UInt16
        For i As Integer = 0 To 1
            v = CUShort((v << 8) Or buffer(offset + i))
        Next
        Return v
    End Function

    ''' <summary>
    ''' Converts the bytes at the offset, in network order (big-endian), to a signed integer.
    ''' </summary>
    Public Shared Function ToInt32BigEndian(buffer() As Byte, offset As Integer) As Int32
        Dim v As Int32
        For i As Integer = 0 To 3
            ' Four bytes are read from offset, most significant first. A first byte of &H80 or
            ' more makes the result negative.
            v = (v << 8) Or buffer(offset + i)
        Next
        Return v
    End Function

    ''' <summary>
    ''' Converts the bytes at the offset, in network order (big-endian), to an unsigned integer.
    ''' </summary>
    <CLSCompliant(False)>
    Public Shared Function ToUInt32BigEndian(buffer() As Byte, offset As Integer) As UInt32
        Dim v As UInt32
        For i As Integer = 0 To 3
            v = (v << 8) Or buffer(offset + i)
        Next
        Return v
    End Function

    ''' <summary>
    ''' Converts the bytes at the offset, in network order (big-endian), to a signed long integer.
    ''' </summary>
    Public Shared Function ToInt64BigEndian(buffer() As Byte, offset As Integer) As Int64
        Dim v As Int64
        For i As Integer = 0 To 7
            ' Eight bytes are read from offset. Earlier bytes are pushed toward the high end,
            ' and shifts beyond 64 bits drop off.
            v = (v << 8) Or buffer(offset + i)
        Next
        Return v
    End Function

    ''' <summary>
    ''' Converts the bytes at the offset, in network order (big-endian), to an unsigned long integer.
    ''' </summary>
    <CLSCompliant(False)>
    Public Shared Function ToUInt64BigEndian(buffer() As Byte, offset As Integer) As UInt64
        Dim v As UInt64
        For i As Integer = 0 To 7
            v = (v << 8) Or buffer(offset + i)
        Next
        Return v
    End Function

#End Region

    ''' <summary>
    ''' Assumes the first eight bytes of the data array as big endian,  so that the most significant byte comes first,
    ''' and converts it to a 64 bit unsigned integer (ULong).
    ''' </summary>
    ''' <param name="data">The data.</param>
    ''' <param name="index">The index.</param>
    ''' <returns>System.UInt64.</returns>
    <CLSCompliant(False)>
    Public Shared Function BytesToULongBigEndian(data() As Byte, index As Integer) As UInt64
        Return ToUInt64BigEndian(data, index)
    End Function

    ''' <summary>
    ''' Converts the specified unsigned 64 bit integer (ULong) to a byte array,  but reverses
    ''' the order of the elements in the byte array,  so that the most significant byte
    ''' comes first.
    ''' </summary>
    ''' <param name="data">The data.</param>
    ''' <returns>System.Byte[].</returns>
    <CLSCompliant(False)>
    Public Shared Function ULongToBytesBigEndian(data As UInt64) As Byte()
        ' GetBytes returns host byte order, which is low byte first on a little-endian host.
        ' The reversal is what puts the high byte first there.
        Dim bytes() As Byte = System.BitConverter.GetBytes(data)
        ReverseBytes(bytes)
        Return bytes
    End Function

    ''' <summary>
    ''' Reverses the bytes in the array.
    ''' </summary>
    ''' <param name="bytes">The bytes.</param>
    Private Shared Sub ReverseBytes(bytes() As Byte)
        ' Two indices walk toward each other and swap. An odd-length middle byte stays in
        ' place, and arrays of length 0 or 1 are unchanged.
        Dim f As Integer = 0
        Dim b As Integer = bytes.Length - 1
        While f < b
            Dim m As Byte = bytes(f)
            bytes(f) = bytes(b)
            bytes(b) = m
            f += 1
            b -= 1
        End While 'f < b
    End Sub

#End Region

#End Region 'Methods

End Class 'Class
