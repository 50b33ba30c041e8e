' Reads a hidden item whose version-0 payload is two GUIDs after the header, wrapped as GuidFolder
' objects in ShellFolder and View. Any other version keeps the raw bytes in Data. TryRead parses
' through a BinaryReader and returns False on a failed length check or any exception.
Imports System.IO
Imports RENLAVO.Utilities.Extensions
Imports Newtonsoft.Json

Namespace Shell

    Partial Public Class HiddenItem19 : Inherits HiddenItem

        Private _shellFolder As GuidFolder
        Private _view As GuidFolder
        Private _data As Byte()

        Public ReadOnly Property ShellFolder As GuidFolder
            Get
                Return _shellFolder
            End Get
        End Property

        Public ReadOnly Property View As GuidFolder
            Get
                Return _view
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
                            ' Each GUID is read only after reader.CanRead(16) agrees; version 0
                            ' spans 8 + 16 + 16 = 40 bytes.
                            If reader.CanRead(16) Then
                                Dim shellGuid As Guid = reader.ReadGuid()
                                _shellFolder = New GuidFolder(shellGuid)
                            Else
                                Return False
                            End If
                            ' _shellFolder is already set if this check fails, so a False result
                            ' can leave ShellFolder filled and View Nothing.
                            If reader.CanRead(16) Then
                                Dim viewGuid As Guid = reader.ReadGuid()
                                _view = New GuidFolder(viewGuid)
                            Else
                                Return False
                            End If
                        Case Else
                            ' Data is set only on this branch, header included, so version-0 items
                            ' leave it out of JSON.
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
