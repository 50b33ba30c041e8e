Option Strict On
Option Explicit On

Imports System.Security.Cryptography

''' <summary>
''' Generates time-based (RFC 4122 version 1) GUIDs.
''' </summary>
Public Class GuidGenerator

    ''' <summary>
    ''' Generates a version 1 GUID for the given time, taken as UTC whatever its Kind. The clock
    ''' sequence and node are random, the node with its multicast bit set as RFC 4122 4.5 asks.
    ''' </summary>
    Public Function GenerateTimeBasedGuid(value As Date) As Guid
        Dim ticks As Long = value.Ticks - GuidInformation.GregorianStart.Ticks
        Dim bytes(15) As Byte
        ' Bytes 0-7 of the Guid.ToByteArray layout are time_low, time_mid and time_hi, each
        ' little-endian, which is the little-endian count itself; the version nibble 1 goes on top.
        System.BitConverter.GetBytes(ticks).CopyTo(bytes, 0)
        bytes(7) = CByte((bytes(7) And &HF) Or &H10)
        Using rng As New RNGCryptoServiceProvider()
            rng.GetBytes(bytes, 8, 8)
        End Using
        ' Variant bits 10 in the clock sequence, multicast bit in the first node byte.
        bytes(8) = CByte((bytes(8) And &H3F) Or &H80)
        bytes(10) = CByte(bytes(10) Or &H1)
        Return New Guid(bytes)
    End Function

End Class
