Option Strict On
Option Explicit On

''' <summary>
''' Reads the time held in a time-based (RFC 4122 version 1) GUID.
''' </summary>
Public Class GuidInformation

    ''' <summary>
    ''' Start of the version 1 time count: 1582-10-15 00:00:00 UTC, counted in 100 ns steps.
    ''' </summary>
    Friend Shared ReadOnly GregorianStart As New DateTime(1582, 10, 15, 0, 0, 0, DateTimeKind.Utc)

    Private ReadOnly m_guid As Guid

    ''' <summary>
    ''' Initializes a new instance from the 16 bytes of <see cref="Guid.ToByteArray"/>.
    ''' </summary>
    Public Sub New(value As Byte())
        Me.New(New Guid(value))
    End Sub

    Public Sub New(value As Guid)
        Me.m_guid = value
    End Sub

    ''' <summary>
    ''' Gets the UTC time from the 60-bit time fields (time_low, time_mid, time_hi without the
    ''' version nibble).
    ''' </summary>
    Public ReadOnly Property Time As DateTime
        Get
            Dim bytes As Byte() = Me.m_guid.ToByteArray()
            ' ToByteArray stores the first three fields little-endian.
            Dim timeLow As Long = System.BitConverter.ToUInt32(bytes, 0)
            Dim timeMid As Long = System.BitConverter.ToUInt16(bytes, 4)
            Dim timeHigh As Long = System.BitConverter.ToUInt16(bytes, 6) And &HFFF
            Return GregorianStart.AddTicks((timeHigh << 48) Or (timeMid << 32) Or timeLow)
        End Get
    End Property

End Class
