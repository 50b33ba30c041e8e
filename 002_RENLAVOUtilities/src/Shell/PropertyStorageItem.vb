#Region " Imports "

Imports System.IO
Imports System.Text
Imports RENLAVO.Utilities.Serialization.PropertyStore
Imports RENLAVO.Utilities.Extensions

#End Region

Namespace Shell
    ''' <summary>
    ''' A size-prefixed property storage block. Whatever happens inside TryRead, the stream ends up
    ''' at the block's end, so callers can read the next block.
    ''' </summary>
    Public Class PropertyStorageItem
        Implements IBinaryTryReadable

#Region " Private Members "

        ''' <summary>
        ''' Read only member of class to signify the required signature of the 
        ''' Property Storage
        ''' </summary>
        Public Const Signature As UInt32 = 597942229

        Private ReadOnly encoding As Encoding
        Private _blockOffset As Long
        Private _blockSize As UInt16
        Private _propertyStorage As SerializedPropertyStorage

#End Region

#Region " Object Life-Cycle "

        Public Sub New(ByVal encoding As Encoding)
            Me.encoding = encoding
        End Sub

#End Region

#Region " Public Properties "

        ''' <summary>
        ''' Offset into the stream where the block starts.
        ''' </summary>
        ''' <value>The first byte-position (zero based)
        ''' </value>
        Public ReadOnly Property BlockOffset As Long
            Get
                Return Me._blockOffset
            End Get
        End Property

        ''' <summary>
        ''' Size of the contained data in bytes.
        ''' </summary>
        Public ReadOnly Property BlockSize As UInt16
            Get
                Return Me._blockSize
            End Get
        End Property

        Public Property PropertyStorage As SerializedPropertyStorage
            Get
                Return Me._propertyStorage
            End Get
            Set(ByVal value As SerializedPropertyStorage)
                Me._propertyStorage = value
            End Set
        End Property

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' Tries to read the property store item from the reader.
        ''' </summary>
        ''' <param name="reader">The binary reader used to read the data
        ''' </param>
        ''' <returns>true if the read operation is successful, false otherwise
        ''' </returns>
        Public Function TryRead(ByVal reader As BinaryReader) As Boolean Implements IBinaryTryReadable.TryRead
            Try
                ' The size is read before the offset is taken, so the size counts from just after
                ' this 16-bit field.
                Me._blockSize = reader.ReadUInt16()
                Me._blockOffset = reader.BaseStream.Position

                ' A block that would run past the end of the stream is rejected before any of its
                ' content is read.
                If (Me._blockOffset + Me._blockSize) <= reader.BaseStream.Length Then
                    If reader.ReadUInt32() = PropertyStorageItem.Signature Then
                        Dim propertyCount As UInt16
                        Dim storageIdSize As UInt16

                        propertyCount = reader.ReadUInt16()
                        storageIdSize = reader.ReadUInt16()

                        If storageIdSize > 0 Then
                            ' The storage id bytes are skipped and not kept.
                            reader.Skip(storageIdSize)
                        End If

                        ' With zero properties, PropertyStorage keeps its earlier value, which is
                        ' Nothing on a fresh instance.
                        If propertyCount > 0 Then
                            Me.PropertyStorage = New SerializedPropertyStorage(reader, Me.encoding)
                        End If

                        Return True
                    End If
                End If

                Return False
            Catch
                Return False
            Finally
                ' This also runs after a failed signature check or parse error, so a bad block is
                ' still stepped over as a whole.
                reader.BaseStream.Position = Me._blockOffset + Me._blockSize
            End Try
        End Function

#End Region
    End Class
End Namespace
