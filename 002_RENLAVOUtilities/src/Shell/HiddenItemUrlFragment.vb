' Decodes a URL-fragment hidden item from the raw bytes of its HiddenItemId, skipping the shared
' header first. Version 0 yields a null-terminated Unicode Fragment string. Any other version
' keeps the whole raw byte block in Data instead.
Imports System.IO
Imports Newtonsoft.Json
Imports RENLAVO.Utilities.Extensions

Namespace Shell
    Public Class HiddenItemUrlFragment
        Inherits HiddenItem

        Private _fragment As String
        Private _data As Byte()

        Public ReadOnly Property Fragment As String
            Get
                Return Me._fragment
            End Get
        End Property

        ''' <summary>
        ''' Data stays Nothing for version 0 items, so this attribute leaves it out of JSON output
        ''' in that case.
        ''' </summary>
        <JsonProperty(NullValueHandling:=NullValueHandling.Ignore)>
        Public ReadOnly Property Data As Byte()
            Get
                Return Me._data
            End Get
        End Property

        Public Overrides Function TryRead() As Boolean
            Try
                Using reader As BinaryReader = New BinaryReader(Me._hiddenItemId.Data.ToMemoryStream())
                    reader.Skip(HiddenItem.HeaderSize)

                    Select Case Me._version
                        Case 0
                            ' The two-byte size only advances the reader past it; the string's own
                            ' terminator ends the fragment.
                            reader.ReadUInt16() 'stringSize
                            Me._fragment = reader.ReadNullTerminatedUnicodeString()

                        Case Else
                            Me._data = Me._hiddenItemId.Data
                    End Select
                End Using
                Return True
            Catch
                Return False
            End Try
        End Function
    End Class
End Namespace
