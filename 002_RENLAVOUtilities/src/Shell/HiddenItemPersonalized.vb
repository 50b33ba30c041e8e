' Reads the user name carried by a personalized hidden item: the bytes after the shared header are
' decoded as one null-terminated Unicode string, whatever the item's version.
Imports System.IO
Imports RENLAVO.Utilities.Extensions
Namespace Shell
Public Class HiddenItemPersonalized
    Inherits HiddenItem

    Private _userName As String
    Public ReadOnly Property UserName As String
        Get
            Return _userName
        End Get
    End Property

    Public Overrides Function TryRead() As Boolean
        Try
            Using reader As New BinaryReader(_hiddenItemId.Data.ToMemoryStream)
                reader.Skip(HiddenItem.HeaderSize)
                _userName = reader.ReadNullTerminatedUnicodeString
            End Using

            Return True
        Catch
            ' Any read failure is reported as False rather than thrown.
            Return False
        End Try
    End Function
End Class
End Namespace
