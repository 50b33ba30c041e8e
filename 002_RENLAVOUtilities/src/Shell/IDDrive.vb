' Parses a drive entry from a shell item: a size-prefixed record holding flags, a four-byte drive
' name, total size, free space, a signature and, for one signature value, a class identifier.
' TryRead checks the declared size before reading fields. On a short record or a read error it
' returns False, and read errors are reported through DataFormat. The properties only expose what
' TryRead stored.
Imports System.IO
Imports Newtonsoft.Json
Imports RENLAVO.Utilities.Extensions

Namespace Shell
    Public Class IDDrive
        Implements IBinaryTryReadable
        Implements IIDDrive

        ''' <summary>
        ''' Used only to decode the four-byte drive name.
        ''' </summary>
        Private _encoding As System.Text.Encoding
        Private _flags As Byte
        Private _driveName As String
        Private _size As ULong
        Private _freeSpace As ULong
        Private _signature As UShort
        Private _clsId As Guid?

        Public Sub New(encoding As System.Text.Encoding)
            Me._encoding = encoding
        End Sub

        Public ReadOnly Property Flags As Byte Implements IIDDrive.Flags
            Get
                Return Me._flags
            End Get
        End Property

        Public ReadOnly Property DriveName As String Implements IIDDrive.DriveName
            Get
                Return Me._driveName
            End Get
        End Property

        Public ReadOnly Property Size As ULong Implements IIDDrive.Size
            Get
                Return Me._size
            End Get
        End Property

        Public ReadOnly Property FreeSpace As ULong Implements IIDDrive.FreeSpace
            Get
                Return Me._freeSpace
            End Get
        End Property

        Public ReadOnly Property Signature As UInt16 Implements IIDDrive.Signature
            Get
                Return Me._signature
            End Get
        End Property

        Public ReadOnly Property ClsId As Guid? Implements IIDDrive.ClsId
            Get
                Return Me._clsId
            End Get
        End Property

        Public Function TryRead(reader As BinaryReader) As Boolean Implements IBinaryTryReadable.TryRead
            Try
                Dim cb As UShort = reader.ReadUInt16()
                ' 25 bytes is the fixed part of the record: size 2 + flags 1 + name 4 + size 8 +
                ' free space 8 + signature 2 = 25.
                If (DataFormat.Requires(cb >= 25, String.Format(SharedStrings.FieldMustBe, cb, 25), NameOf(IIDDrive), NameOf(IIDDrive.TryRead))) Then Return False

                With Me
                    ._flags = reader.ReadByte()
                    ' Trailing null padding is trimmed, so "C:\" followed by one null byte comes
                    ' back as three characters.
                    ._driveName = reader.ReadAnsiString(4, Me._encoding).TrimEnd(ControlChars.NullChar)
                    ._size = reader.ReadUInt64()
                    ._freeSpace = reader.ReadUInt64()
                    ._signature = reader.ReadUInt16()
                    ' The class identifier is read only when the high byte is 1 and the low byte
                    ' is 1, that is a signature of &H101; otherwise ClsId stays Nothing.
                    If ((._signature And &HFF00) = &H100) Then
                        If ((._signature And &HFF) = 1) Then
                            ._clsId = reader.ReadGuid()
                        End If
                    End If

                End With

                Return True
            Catch ex As Exception
                DataFormat.ProcessingError(ex, NameOf(IIDDrive), NameOf(IIDDrive.TryRead))
                Return False
            End Try
        End Function
    End Class
End Namespace
