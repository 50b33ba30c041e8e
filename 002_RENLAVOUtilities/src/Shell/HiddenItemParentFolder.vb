Imports System.IO
Imports RENLAVO.Utilities.Extensions
Imports Newtonsoft.Json

Namespace Shell
''' <summary>
''' Represents the data of a Parent Folder hidden item in the ItemIdList or ExtraData structures of a Shell Link
''' </summary>
Public Class HiddenItemParentFolder
    Inherits HiddenItem

    Private _sourceId As UInt32
    Private _data As Byte()

    ''' <summary>
    ''' The source ID of the Parent Folder, or 0 if no ID is provided by the hidden item or the data is not valid.
    ''' </summary>
    Public ReadOnly Property SourceId As UInt32
        Get
            Return _sourceId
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

    ''' <summary>
    ''' Version 0 holds a UInt32 right after the 8-byte header.
    ''' </summary>
    Public Overrides Function TryRead() As Boolean
        Try
            Using reader As New BinaryReader(_hiddenItemId.Data.ToMemoryStream)
                reader.Skip(HiddenItem.HeaderSize)
                ' Data stays Nothing when the source ID is decoded, so JSON output leaves it out.
                If _version = 0 Then
                    _sourceId = reader.ReadUInt32
                Else
                    ' Any other version keeps the raw bytes and still reports success.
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
