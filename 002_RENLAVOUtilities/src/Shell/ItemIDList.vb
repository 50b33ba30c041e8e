' Reads a shell item identifier list of a given byte length from a BinaryReader into ItemID
' objects. ReadFrom checks that the stream holds the declared length and records where the list
' starts. ReadItemID then pulls items through ItemIDReader until one with no payload marks the
' end. Any failure reaches the caller as InvalidItemIDListException.
Imports System.IO
Imports Newtonsoft.Json

Namespace Shell
    Public Class ItemIDList
        Implements IBinaryReadable
        Implements IIDList

        Private ReadOnly _items As List(Of ItemID)
        Private ReadOnly _length As UShort
        Private _offset As Long

        Public Sub New(length As UShort)
            Me._items = New List(Of ItemID)
            Me._length = length
        End Sub

        Public ReadOnly Property Items As List(Of ItemID) Implements IIDList.Items
            Get
                Return Me._items
            End Get
        End Property

        Public ReadOnly Property Length As Integer Implements IIDList.Length
            Get
                Return Me._length
            End Get
        End Property

        Public ReadOnly Property Offset As Long Implements IIDList.Offset
            Get
                Return Me._offset
            End Get
        End Property

        Public Sub ReadFrom(reader As BinaryReader) Implements IBinaryReadable.ReadFrom
            If (Me._length > reader.BaseStream.Length - reader.BaseStream.Position) Then
                Throw New InvalidItemIDListException(SharedStrings.InvalidShellItemStructure)
            End If

            ' An empty list reads nothing, leaving Offset at 0 and Items empty.
            If (Me._length = 0) Then Return
            Me._offset = reader.BaseStream.Position
            Me.ReadItemID(reader)
        End Sub

        Private Sub ReadItemID(reader As BinaryReader)
            Try
                Dim offset As Integer = 0
                Do
                    Dim item As ItemID = New ItemID(Nothing)
                    Dim shitemReader As New ItemIDReader(item)
                    shitemReader.ReadFrom(reader)
                    ' The running total counts each item with its prefix and the terminator as 2
                    ' bytes. For example, payloads of 10 and 4 bytes plus the terminator give 12 +
                    ' 6 + 2 = 20, which must not exceed the declared length.
                    offset = offset + If(item.Data Is Nothing, 2, item.Length)

                    If offset > Me._length Then
                        Throw New InvalidItemIDListException(SharedStrings.ItemIDOutOfCBounds)
                    End If

                    ' The empty terminator item is not stored.
                    If (item.Data Is Nothing) Then Exit Do
                    Me._items.Add(item)
                Loop
            Catch ex As Exception
                Throw New InvalidItemIDListException(SharedStrings.InvalidShellItemStructure, ex)
            End Try
        End Sub
    End Class
End Namespace
