' Reads file attributes and timestamps: after the header, a 32-bit FileAttributes value is read
' for every version. Then version 0 reads two Int64 times and version 1 reads three, each passed
' through DateConverter.FromFiletime. Other versions keep the raw bytes in Data, and any exception
' yields False.
Imports System.IO
Imports RENLAVO.Utilities.Extensions
Imports Newtonsoft.Json

Namespace Shell

    Partial Public Class HiddenItem25 : Inherits HiddenItem

        Private _data As Byte()
        Public Property FileAttributes As FileAttributes
        Public Property CreatedTime As DateTime
        Public Property ModifiedTime As DateTime
        Public Property AccessedTime As DateTime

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
                    ' This read comes before the version switch, so even an unknown version needs
                    ' 12 bytes or TryRead returns False without setting Data.
                    FileAttributes = CType(reader.ReadInt32(), FileAttributes)
                    Select Case _version
                        ' Layout is 8 + 4 + 8 + 8 = 28 bytes; AccessedTime keeps its default
                        ' DateTime value.
                        Case 0
                            CreatedTime = DateConverter.FromFiletime(reader.ReadInt64())
                            ModifiedTime = DateConverter.FromFiletime(reader.ReadInt64())
                        ' Version 1 adds the accessed time, so it needs 36 bytes in total.
                        Case 1
                            CreatedTime = DateConverter.FromFiletime(reader.ReadInt64())
                            ModifiedTime = DateConverter.FromFiletime(reader.ReadInt64())
                            AccessedTime = DateConverter.FromFiletime(reader.ReadInt64())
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
