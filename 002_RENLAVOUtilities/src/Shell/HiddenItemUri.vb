' Decodes a URI hidden item: version 0 items yield a class ID read right after the header and a
' URL read from a fixed position, while other versions keep their raw bytes in Data.
Imports System.IO
Imports RENLAVO.Utilities.Extensions
Imports Newtonsoft.Json

Namespace Shell
Public Class HiddenItemUri
    Inherits HiddenItem

    Private _clsId As GuidFolder
    Private _url As String

    Private _data As Byte()
    ''' <summary>
    ''' The CLSID of the application.
    ''' </summary>
    Public ReadOnly Property ClsId As GuidFolder
        Get
            Return _clsId
        End Get
    End Property

    Public ReadOnly Property Url As String
        Get
            Return _url
        End Get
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
                If _version = 0 Then
                    _clsId = New GuidFolder(reader.ReadGuid)

                    ' The URL block begins at absolute offset 0x3C (60) in the item's bytes,
                    ' counted from the size field, not from the end of the GUID.
                    reader.BaseStream.Position = &H3C

                    ' The size field only gates the read; the URL itself ends at its null
                    ' terminator.
                    Dim uriSize As Int32 = reader.ReadInt32
                    If Not reader.CanRead(uriSize) Then Return False
                    _url = reader.ReadNullTerminatedUnicodeString()
                Else
                    _data = _hiddenItemId.Data
                End If
            End Using

            Return True
        Catch
            Return False
        End Try
    End Function
End Class
End Namespace
