' Reads consecutive serialized property storages from a binary stream into PropertyStore, stopping
' at a given block length, at the end of the stream, or at a terminator storage. TryRead appends
' to the list and always leaves the stream at the computed block end for whoever reads next.
#Region " Imports "

Imports System.Collections.Generic
Imports System.IO
Imports System.Text
Imports RENLAVO.Utilities.Extensions
Imports RENLAVO.Utilities.Serialization
Imports RENLAVO.Utilities.Serialization.PropertyStore

#End Region

Namespace Shell
    Public Class PropertyStoreItem
        Implements IBinaryTryReadable

#Region " Private Members "

        Private ReadOnly _propertyStore As List(Of SerializedPropertyStorage)
        Private ReadOnly encoding As Encoding
        ''' <summary>
        ''' Byte length of the block; 0 means read to the end of the stream. It is set from a
        ''' UInt16, so it never exceeds 65535.
        ''' </summary>
        Private ReadOnly size As Integer

#End Region

#Region " Object Life-Cycle "

        Public Sub New(ByVal encoding As Encoding, Optional ByVal size As UInt16 = 0)
            If encoding Is Nothing Then
                Throw New ArgumentNullException("encoding")
            End If

            Me.encoding = encoding
            Me.size = size
            Me._propertyStore = New List(Of SerializedPropertyStorage)
        End Sub

#End Region

#Region " Public Properties "

        Public ReadOnly Property PropertyStore As List(Of SerializedPropertyStorage)
            Get
                Return Me._propertyStore
            End Get
        End Property

#End Region

#Region " Public Methods "

        Public Function TryRead(reader As System.IO.BinaryReader) As Boolean Implements IBinaryTryReadable.TryRead
            Dim offset As Long
            Dim frontier As Long
            Dim stream As SerializedPropertyStorage

            Try
                frontier = reader.BaseStream.Position

                ' Example: starting at position 100 with size 50 gives a block end of 150.
                If Me.size > 0 Then
                    offset = frontier + Me.size
                Else
                    offset = reader.BaseStream.Length
                End If

                Do While reader.BaseStream.Position < offset
                    stream = New SerializedPropertyStorage(reader, Me.encoding)

                    ' A terminator is not added to the list. The block end moves to just past it,
                    ' so the stream stops there even when a size was given.
                    If stream.TerminatorFound Then
                        offset = reader.BaseStream.Position
                        Exit Do
                    End If

                    Me._propertyStore.Add(stream)
                Loop

                Return True
            Catch
                Return False
            Finally
                ' Runs on success and on failure, so a storage that read past the block end is
                ' rewound to it, and items read before an exception stay in the list.
                reader.BaseStream.Position = offset
            End Try
        End Function

#End Region
    End Class
End Namespace
