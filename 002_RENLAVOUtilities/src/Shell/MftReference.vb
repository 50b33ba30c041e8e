Option Strict On

Imports System.IO
Imports Newtonsoft.Json
Imports RENLAVO.Utilities.Extensions

Namespace Shell
''' <summary>
''' Provides meta information to the MFT (Master File Table) of an NTFS volume.
''' </summary>
Public Class MftReference
    Implements IBinaryTryReadable

    Private _mftEntryId As ULong
    Private _sequenceNumber As UShort
    Private _fileSizeHigh As UInteger?
    Private _reparseTag As ReparseTag?

    ''' <summary>
    ''' Gets the MFT entry id.
    ''' </summary>
    Public ReadOnly Property EntryId As ULong
        Get
            Return _mftEntryId
        End Get
    End Property


    ''' <summary>
    ''' Gets the sequence number of the MFT entry (used for ensuring the integrity of a file).
    ''' </summary>
    Public ReadOnly Property SequenceNumber As UShort
        Get
            Return _sequenceNumber
        End Get
    End Property

    ''' <summary>
    ''' Gets the file size high part.
    ''' </summary>
    <JsonProperty(NullValueHandling:=NullValueHandling.Ignore)>
    Public ReadOnly Property FileSizeHigh As UInteger?
        Get
            Return _fileSizeHigh
        End Get
    End Property

    ''' <summary>
    ''' Gets the <see cref="ReparseTag"/> used for marking symbolic links, etc.
    ''' </summary>
    <JsonProperty(NullValueHandling:=NullValueHandling.Ignore)>
    <JsonConverter(GetType(HexStringJsonConverter))>
    Public ReadOnly Property ReparseTag As ReparseTag?
        Get
            Return _reparseTag
        End Get
    End Property


    ''' <summary>
    ''' Tries to read the <c>MFT_SEGMENT_REFERENCE</c> data from the provided <see cref="BinaryReader"/> object.
    ''' </summary>
    ''' <param name="reader">The <see cref="BinaryReader"/> object.</param>
    ''' <returns>If successful a value of <c>True</c>; otherwise <c>False</c>.</returns>
    Public Function TryRead(reader As BinaryReader) As Boolean _
        Implements IBinaryTryReadable.TryRead
        ' Any exception, including one from a Nothing reader, returns False.
        Try
            If Not reader.CanRead(8) Then
                Return False
            End If

            Dim mftRef As ULong = reader.ReadUInt64

            ' A zero reference counts as absent, and EntryId and SequenceNumber are not set.
            If mftRef = 0 Then
                Return False
            End If

            ' The low 48 bits are the entry id and the high 16 bits are the sequence number. For
            ' example, &H0005000000001234 gives entry &H1234 and sequence 5.
            _mftEntryId = mftRef And (1UL << 48) - 1UL
            _sequenceNumber = CType((mftRef >> 48) And 65535UL, UShort)

            ' The size and tag are optional and are read in this order, so four remaining bytes
            ' are taken as the size. A zero value leaves the property Nothing, which omits it from
            ' JSON.
            If reader.CanRead(4) Then
                Dim size As UInteger = reader.ReadUInt32
                If CType(size, ULong) <> 0UL Then _fileSizeHigh = size
            End If

            If reader.CanRead(4) Then
                Dim tag As ReparseTag = CType(reader.ReadUInt32, ReparseTag)
                If CType(tag, UInteger) <> 0UI Then
                    _reparseTag = tag
                End If
            End If

            Return True
        Catch
            Return False
        End Try
    End Function
End Class
End Namespace
