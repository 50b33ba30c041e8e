' Reads one size-prefixed shell item into a supplied ItemID.
Imports System.IO

Namespace Shell
    Public Class ItemIDReader
        Implements IBinaryReadable

        Private ReadOnly _item As ItemID

        Public Sub New(shitem As ItemID)
            Me._item = shitem
        End Sub

        Public ReadOnly Property Item As ItemID
            Get
                Return Me._item
            End Get
        End Property

        Public Sub ReadFrom(reader As BinaryReader) Implements IBinaryReadable.ReadFrom
            Dim cb As UShort = reader.ReadUInt16
            ' A size of 2 or less, such as the 0 of a terminator, leaves Data as Nothing, and
            ' ItemIDList treats that as the end of the list. A larger size reads size minus 2
            ' payload bytes, after checking that the stream holds them.
            If cb > 2 Then
                If reader.BaseStream.Length - reader.BaseStream.Position < CUShort(cb - 2) Then
                    Throw New InvalidItemIDListException(SharedStrings.ErrorReadingFromIDList)
                End If

                Me._item.Data = reader.ReadBytes(CUShort(cb - 2))
            End If
        End Sub

    End Class
End Namespace
