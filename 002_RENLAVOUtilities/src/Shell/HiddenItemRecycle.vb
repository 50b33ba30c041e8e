' Decodes a recycle hidden item. Version 3 items yield two dates, a long name and a resource name,
' and any other version is kept only as raw bytes in Data. TryRead skips the shared header and
' hands the reader to ReadVersion3Data. That method reads the fixed fields first, then jumps to
' absolute offsets inside the item's bytes to fetch the strings. A failure in either step returns
' False.
Imports System.IO
Imports RENLAVO.Utilities.Extensions
Imports Newtonsoft.Json

Namespace Shell
Public Class HiddenItemRecycle
    Inherits HiddenItem

    Private _data As Byte()
    Private _dateCreated As Date
    Private _dateAccessed As Date
    Private _resource As String

    Private _longName As String
    ''' <summary>
    ''' The date on which the recycled file was deleted.
    ''' </summary>
    Public Property DateCreated As Date
        Get
            Return _dateCreated
        End Get
        Set(value As Date)
            _dateCreated = value
        End Set
    End Property

    ''' <summary>
    ''' The date on which the recycled file was restored.
    ''' </summary>
    Public Property DateAccessed As Date
        Get
            Return _dateAccessed
        End Get
        Set(value As Date)
            _dateAccessed = value
        End Set
    End Property

    ''' <summary>
    ''' The short file name of the current location.
    ''' </summary>
    Public Property Resource As String
        Get
            Return _resource
        End Get
        Set(value As String)
            _resource = value
        End Set
    End Property

    ''' <summary>
    ''' The long file name of the previous location.
    ''' </summary>
    Public Property LongName As String
        Get
            Return _longName
        End Get
        Set(value As String)
            _longName = value
        End Set
    End Property

    ''' <summary>
    ''' The original data.
    ''' </summary>
    <JsonProperty(NullValueHandling:=NullValueHandling.Ignore)>
    Public ReadOnly Property Data As Byte()
        Get
            Return _data
        End Get
    End Property

    Public Overrides Function TryRead() As Boolean
        Try
            Using reader As New BinaryReader(_hiddenItemId.Data.ToMemoryStream)
                reader.Skip(HiddenItem.HeaderSize)
                If _version = 3 Then
                    If Not ReadVersion3Data(reader) Then Return False

                Else
                    _data = _hiddenItemId.Data
                End If
            End Using

            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the internal data of a hidden item.
    ''' </summary>
    ''' <param name="reader">The reader on which to read the hidden item.</param>
    Private Function ReadVersion3Data(reader As BinaryReader) As Boolean
        ' Length counts the whole item, header included, so items under 22 bytes are rejected;
        ' when Requires reports the violation, the raw bytes are kept and the read fails.
        If DataFormat.Requires(reader.BaseStream.Length >= 22, String.Format("The requested hidden item has a minimum length of {0:x4} (version 3) but only {1} bytes are left in this part of the file.", 22US, reader.BaseStream.Length), NameOf(ReadVersion3Data), 100) Then
            _data = _hiddenItemId.Data
            Return False
        End If
        DateCreated = DateConverter.FromWinDos(reader.ReadUInt32)
        DateAccessed = DateConverter.FromWinDos(reader.ReadUInt32)
        ' Both offsets are measured from the start of the item, header included, because the
        ' stream wraps the whole Data array; zero means the string is absent.
        Dim longNameOffset As UInt32 = reader.ReadUInt16
        Dim resourceOffset As UInt32 = reader.ReadUInt16

        ' Both offsets must lie inside the item for the trailing string check below; for example,
        ' with a 40-byte item, offsets 22 and 38 qualify but 40 does not.
        Dim offsets As Boolean = longNameOffset < reader.BaseStream.Length AndAlso resourceOffset < reader.BaseStream.Length
        If longNameOffset > 0 AndAlso longNameOffset < reader.BaseStream.Length Then

            reader.BaseStream.Position = longNameOffset
            LongName = reader.ReadNullTerminatedUnicodeString
        End If
        If resourceOffset > 0 AndAlso resourceOffset < reader.BaseStream.Length Then
            reader.BaseStream.Position = resourceOffset
            Resource = reader.ReadNullTerminatedAnsiString(_encoding)
        End If
        ' When both offsets were in range and more than two bytes remain after the last string
        ' read, a following Unicode string replaces the ANSI resource name.
        If offsets AndAlso reader.BytesLeft > 2 Then Resource = reader.ReadNullTerminatedUnicodeString()
        Return True
    End Function

End Class
End Namespace
