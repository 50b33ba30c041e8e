Option Strict On
Option Explicit On

''' <summary>
''' Provides conversions between integers and packed binary coded decimal (BCD) bytes.
''' </summary>
''' <remarks>
''' A BCD byte holds two decimal digits, one per nibble. With <c>bigEndian</c> the high nibble holds
''' the tens digit (&amp;H25 is 25); without it the nibbles are swapped (&amp;H52 is 25).
''' </remarks>
Public Class BinaryCodedDecimal

    ''' <summary>
    ''' Converts a BCD byte to its two-digit value.
    ''' </summary>
    Public Shared Function GetValue(value As Byte, bigEndian As Boolean) As Integer
        If Not bigEndian Then value = BitConverter.SwapNibbles(value)
        Return ((value >> 4) And &HF) * 10 + (value And &HF)
    End Function

    ''' <summary>
    ''' Converts four BCD digits, most significant first, to their value. &amp;H2024 gives 2024.
    ''' </summary>
    Public Shared Function GetValue(value As Int16) As Integer
        Dim v As Integer = value And &HFFFF
        Return ((v >> 12) And &HF) * 1000 + ((v >> 8) And &HF) * 100 + ((v >> 4) And &HF) * 10 + (v And &HF)
    End Function

    ''' <summary>
    ''' Converts a two-digit value (0 to 99) to a BCD byte.
    ''' </summary>
    Public Shared Function SetValue(value As Integer, bigEndian As Boolean) As Byte
        Dim b As Byte = CByte(((value \ 10) << 4) Or (value Mod 10))
        If Not bigEndian Then b = BitConverter.SwapNibbles(b)
        Return b
    End Function

    ''' <summary>
    ''' Converts a four-digit value (0 to 9999) to four BCD digits, most significant first. 2024
    ''' gives &amp;H2024.
    ''' </summary>
    Public Shared Function SetValue(value As Integer) As Integer
        Return ((value \ 1000) Mod 10) << 12 Or ((value \ 100) Mod 10) << 8 Or ((value \ 10) Mod 10) << 4 Or (value Mod 10)
    End Function

    ''' <summary>
    ''' Converts a BCD time zone byte to an offset from UTC. The digits count quarter hours; the
    ''' top bit of the tens nibble marks a negative offset.
    ''' </summary>
    Public Shared Function GetTimeZoneOffset(value As Byte, bigEndian As Boolean) As TimeSpan
        If Not bigEndian Then value = BitConverter.SwapNibbles(value)
        Dim quarters As Integer = GetValue(CByte(value And &H7F), True)
        If (value And &H80) <> 0 Then quarters = -quarters
        Return TimeSpan.FromMinutes(quarters * 15)
    End Function

    ''' <summary>
    ''' Converts the offset of the time zone at the given date to a BCD time zone byte, in the
    ''' layout read by <see cref="GetTimeZoneOffset"/>.
    ''' </summary>
    Public Shared Function SetTimeZoneOffset(value As Date, timeZone As TimeZoneInfo, bigEndian As Boolean) As Byte
        Dim quarters As Integer = CInt(timeZone.GetUtcOffset(value).TotalMinutes) \ 15
        Dim b As Byte = SetValue(Math.Abs(quarters), True)
        If quarters < 0 Then b = CByte(b Or &H80)
        If Not bigEndian Then b = BitConverter.SwapNibbles(b)
        Return b
    End Function

End Class
