' Reads a hidden item whose version-0 payload holds a document type. TryRead skips the header,
' discards one UInt16, and then reads a null-terminated Unicode string into DocumentType. Other
' versions keep the raw bytes in Data, and any exception while reading yields False.
Imports System.IO
Imports RENLAVO.Utilities.Extensions
Imports Newtonsoft.Json

Namespace Shell

    Partial Public Class HiddenItem1A : Inherits HiddenItem

        Private _documentType As String
        Private _data As Byte()

        Public ReadOnly Property DocumentType As String
            Get
                Return _documentType
            End Get
        End Property

        <JsonProperty(NullValueHandling:=NullValueHandling.Ignore)>
        Public ReadOnly Property Data As Byte()
            Get
                Return _data
            End Get
        End Property

        Public Overrides Function TryRead() As Boolean
            Try
                Using reader = New BinaryReader(_hiddenItemId.Data.ToMemoryStream())
                    reader.Skip(HiddenItem.HeaderSize)
                    Select Case _version
                        Case 0
                            ' Read only to advance the reader past these two bytes, so the string
                            ' starts at offset 10.
                            reader.ReadUInt16()
                            _documentType = reader.ReadNullTerminatedUnicodeString()
                        Case Else
                            _data = _hiddenItemId.Data
                    End Select
                End Using
                Return True
            Catch
                Return False
            End Try
        End Function

    End Class

End Namespace
