Imports System.IO
Imports RENLAVO.Utilities.Extensions
Namespace Shell
''' <summary>
''' Represents a decoded hidden items in the ItemIdList or ExtraData structures of a Shell Link
''' </summary>
Public Class HiddenItemId
    Implements IBinaryTryReadable

    Private _size As UInt16
    Private _version As UInt16
    Private _id As HiddenId
    Private _data As Byte()

    Public ReadOnly Property Id As HiddenId
        Get
            Return _id
        End Get
    End Property

    Public ReadOnly Property Size As UInt16
        Get
            Return _size
        End Get
    End Property

    Public ReadOnly Property Version As UInt16
        Get
            Return _version
        End Get
    End Property

    Public ReadOnly Property Data As Byte()
        Get
            Return _data
        End Get
    End Property

    ''' <summary>
    ''' Reads one hidden item: the UInt16 size, version and ID, then the whole item again as Data
    ''' with its 8-byte header, which is why every decoder skips 8 bytes first.
    ''' </summary>
    Public Function TryRead(reader As BinaryReader) As Boolean Implements IBinaryTryReadable.TryRead
        Dim startOffset As Int64 = reader.BaseStream.Position

        Try
            _size = reader.ReadUInt16
            ' A zero size ends the list; Finally then leaves the stream on the terminator itself.
            If Size = 0 Then
                Return False '[MS-SHLLINK] 2.3 Although the LinkTargetIDList structure is not a Shell Item ID List, it MUST reside at the end of the shell item ID list so that its software follows the same implementation that is used to skip IDLISTs
            End If
            ' Six bytes cover the version and the ID.
            If Not reader.CanRead(6) Then Return False
            _version = reader.ReadUInt16 And &HFFUI '[MS-SHLLINK] 2.3
            _id = CType(reader.ReadInt32, HiddenId)  '[MS-SHLLINK] 2.3

            'Read is mandatory
            reader.BaseStream.Position = startOffset
            ' Data is read from the size field on, so it holds exactly Size bytes.
            If Not reader.CanRead(Size) Then Return False
            _data = reader.ReadBytes(Size)

            Return True
        Catch
            Return False
        Finally
            ' This runs on every exit, so the next item always starts at startOffset + Size; for
            ' example, size 20 at offset 100 leaves the stream at 120.
            reader.BaseStream.Position = startOffset + Size 'Compensate for rounding of arrays of unknown length
        End Try
    End Function

End Class
End Namespace
