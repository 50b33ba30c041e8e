Imports System.IO
Imports RENLAVO.Utilities.Extensions
Imports Newtonsoft.Json

Namespace Shell
''' <summary>
''' Represents the data of a Junction hidden item in the ItemIdList or ExtraData structures of a Shell Link
''' </summary>
Public Class HiddenItemJunction
    Inherits HiddenItem

    Private _clsId As GuidFolder
    Private _data As Byte()

    ''' <summary>
    ''' The object class ID of the junction, or Nothing if no class ID is provided in the item ID or if the value is invalid.
    ''' </summary>
    Public ReadOnly Property ClsId As GuidFolder
        Get
            Return _clsId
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
    ''' Version 0 holds a GUID right after the 8-byte header.
    ''' </summary>
    Public Overrides Function TryRead() As Boolean
        Try
            Using reader As New BinaryReader(_hiddenItemId.Data.ToMemoryStream)
                reader.Skip(HiddenItem.HeaderSize)
                ' Data stays Nothing when the class ID is decoded, so JSON output leaves it out.
                If _version = 0 Then
                    _clsId = New GuidFolder(reader.ReadGuid)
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
