' Reads a hidden item whose version-0 payload is a serialized property store and whose version-1
' payload holds file attributes and three Int64 timestamps. TryRead skips the 8-byte header. For
' version 0 it hands the reader and the constructor's encoding to SerializedPropertyStorage; for
' version 1 it reads the fixed fields; for any other version it keeps the raw bytes in Data.
' Nullable and null-ignored members let the JSON output show only what the branch taken filled in,
' and any exception makes TryRead return False.
Imports System.IO
Imports RENLAVO.Utilities.Extensions
Imports RENLAVO.Utilities.Serialization.PropertyStore
Imports Newtonsoft.Json

Namespace Shell

    Partial Public Class HiddenItem26 : Inherits HiddenItem

        Private _data As Byte()
        ''' <summary>
        ''' Nullable so that version-0 and unknown-version items, which never set it, leave
        ''' FileAttributes out of JSON.
        ''' </summary>
        Private _fileAttributes As FileAttributes?
        ''' <summary>
        ''' The three DateTime fields are not nullable, so a branch that skips them still serializes
        ''' their default value.
        ''' </summary>
        Private _createdTime As DateTime
        Private _modifiedTime As DateTime
        Private _accessedTime As DateTime
        Private _propertyStore As SerializedPropertyStorage

        <JsonProperty(NullValueHandling:=NullValueHandling.Ignore)>
        Public Property FileAttributes As FileAttributes?
            Get
                Return _fileAttributes
            End Get

            Set
                _fileAttributes = value
            End Set
        End Property

        Public Property CreatedTime As DateTime
            Get
                Return _createdTime
            End Get

            Set
                _createdTime = value
            End Set
        End Property

        Public Property ModifiedTime As DateTime
            Get
                Return _modifiedTime
            End Get

            Set
                _modifiedTime = value
            End Set
        End Property

        Public Property AccessedTime As DateTime
            Get
                Return _accessedTime
            End Get

            Set
                _accessedTime = value
            End Set
        End Property

        <JsonProperty(NullValueHandling:=NullValueHandling.Ignore)>
        Public Property PropertyStore As SerializedPropertyStorage
            Get
                Return _propertyStore
            End Get

            Set
                _propertyStore = value
            End Set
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
                            ' The store receives the reader already positioned at offset 8,
                            ' together with the encoding given to the HiddenItem constructor.
                            PropertyStore = New SerializedPropertyStorage(reader, _encoding)
                        Case 1
                            ' Layout is 8 + 4 + 3 × 8 = 36 bytes. Unlike in HiddenItem25, the
                            ' attributes are read only in this branch.
                            FileAttributes = CType(reader.ReadInt32(), FileAttributes)
                            CreatedTime = DateConverter.FromFiletime(reader.ReadInt64())
                            ModifiedTime = DateConverter.FromFiletime(reader.ReadInt64())
                            AccessedTime = DateConverter.FromFiletime(reader.ReadInt64())
                        Case Else
                            ' Unknown versions are kept whole, header included, and only then does
                            ' Data appear in JSON.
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
