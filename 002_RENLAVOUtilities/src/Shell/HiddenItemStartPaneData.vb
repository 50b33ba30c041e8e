' Decodes a start pane hidden item: for version 0 it reads a target path and an identity string at
' fixed positions after the header, and for other versions it keeps the raw bytes. Each string
' read is guarded by a two-byte check, and a failed check or any exception makes TryRead return
' False.
Imports System.IO
Imports RENLAVO.Utilities.Extensions
Imports Newtonsoft.Json

Namespace Shell
Public Class HiddenItemStartPaneData
    Inherits HiddenItem

    Private _targetPath As String

    Private _identity As String
    Private _data As Byte()
    ''' <summary>
    ''' The target path of a desktop item.
    ''' </summary>
    Public ReadOnly Property TargetPath As String
        Get
            Return _targetPath
        End Get
    End Property

    ''' <summary>
    ''' A string identifying the startpane property, for example "desktop".
    ''' </summary>
    Public ReadOnly Property Identity As String
        Get
            Return _identity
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
                    ' The eight bytes after the header pick the layout: all zero puts the target
                    ' path at absolute offset 16, anything else at 14, so a single non-zero byte
                    ' moves the start to 14.
                    Dim offset As UInt16 = If(reader.ReadBytes(8).ContainsOnlyNullBytes, 16US, 14US)
                    reader.BaseStream.Position = offset
                    If DataFormat.Requires(reader.CanRead(2), "At least two bytes must be left for reading the target path string.", NameOf(TryRead), 696) Then Return False
                    _targetPath = reader.ReadNullTerminatedUnicodeString()
                    If DataFormat.Requires(reader.CanRead(2), "At least two bytes must be left for reading the start pane property string.", NameOf(TryRead), 699) Then Return False
                    ' A 16-bit field sits between the target path and the identity string, and
                    ' reading it moves the reader past it.
                    Dim stringSize As UInt16 = reader.ReadUInt16
                    If DataFormat.Requires(reader.CanRead(2), "At least two bytes must be left for reading the start pane property string.", NameOf(TryRead), 704) Then Return False
                    _identity = reader.ReadNullTerminatedUnicodeString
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
