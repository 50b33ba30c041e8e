' Decodes a recycle bin data hidden item: version 0 items of at least 290 bytes are parsed into a
' RecycleDataEntry, while other versions keep their raw bytes in Data.
Imports System.IO
Imports RENLAVO.Utilities.Extensions
Imports Newtonsoft.Json

Namespace Shell
Public Class HiddenItemRecycleBinData
    Inherits HiddenItem

    Private _recycleDataEntry As RecycleDataEntry
    Private _data As Byte()
    ''' <summary>
    ''' The recycle bin data entry.
    ''' </summary>
    Public ReadOnly Property RecycleDataEntry As RecycleDataEntry
        Get
            Return _recycleDataEntry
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
            ' Size counts the whole item, header included; anything shorter than 290 bytes fails
            ' before any parsing.
            If _hiddenItemId.Size < 290 Then
                Return False
            End If
            Using reader As New BinaryReader(_hiddenItemId.Data.ToMemoryStream)
                reader.Skip(HiddenItem.HeaderSize)
                If _version = 0 Then
                    ' The entry is given the payload length after the header and the base class
                    ' encoding, and it is stored only when its own read succeeds.
                    Dim entry As RecycleDataEntry = New RecycleDataEntry(_encoding, _hiddenItemId.Size - HiddenItem.HeaderSize)
                    If entry.TryRead(reader) Then
                        Me._recycleDataEntry = entry
                        Return True
                    Else
                        Return False

                    End If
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
