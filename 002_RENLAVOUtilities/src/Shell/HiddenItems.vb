' Collects the hidden items that follow a shell item's main data, reading from a BinaryReader
' until the stream ends. Each pass reads a HiddenItemId and asks HiddenItemFactory for a matching
' item, passing the encoding given to the constructor. The item is kept only when its own TryRead
' succeeds, so unrecognised or failed items are dropped without error.
Imports System.IO

Namespace Shell
    Public Class HiddenItems
        Inherits List(Of HiddenItem)
        Implements IBinaryTryReadable

        Private ReadOnly _encoding As System.Text.Encoding

        Public Sub New(encoding As System.Text.Encoding)
            Me._encoding = encoding
        End Sub

        Public Function TryRead(reader As BinaryReader) As Boolean Implements IBinaryTryReadable.TryRead
            Try
                Do While (reader.BaseStream.Position < reader.BaseStream.Length)
                    Dim hiddenItemId As New HiddenItemId
                    If (hiddenItemId.TryRead(reader) = False) Then
                        ' An unreadable header ends the scan, but the items gathered so far stay
                        ' and the method still returns True.
                        Exit Do
                    End If

                    Dim hiddenItem As HiddenItem = Shell.HiddenItemFactory.GetHiddenItem(hiddenItemId, Me._encoding)
                    If (hiddenItem IsNot Nothing) Then
                        If (hiddenItem.TryRead()) Then
                            Me.Add(hiddenItem)
                        End If
                    End If
                Loop

                Return True
            Catch
                Return False
            End Try
        End Function

        Public Function GetHiddenItem(Of T As HiddenItem)() As T
            ' Returns the first item of type T, or Nothing when there is none.
            Return TryCast(Me.FirstOrDefault(Of HiddenItem)(Function(i) TypeOf i Is T), T)
        End Function
    End Class
End Namespace
