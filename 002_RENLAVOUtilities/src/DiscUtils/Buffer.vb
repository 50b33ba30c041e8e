Namespace DiscUtils
''' <summary>
''' Represents a general stream of bytes.
''' </summary>
Public MustInherit Class Buffer
    Inherits MarshalByRefObject
    Implements IBuffer

    ''' <inheritdoc />
    Public Overridable ReadOnly Property Extents As IEnumerable(Of StreamExtent) Implements IBuffer.Extents
        Get
            ' Reports extents over the whole capacity; subclasses give the real layout through
            ' GetExtentsInRange.
            Return GetExtentsInRange(0, Capacity)
        End Get
    End Property

    ''' <inheritdoc />
    Public Overridable Sub Clear(pos As Long, count As Integer) Implements IBuffer.Clear
        ' Clears by writing count zero bytes through Write, so a read-only subclass fails here as
        ' it would on any write. A count of 0 writes an empty array.
        Write(pos, New Byte(count - 1) {}, 0, count)
    End Sub

    ''' <inheritdoc />
    Public Overridable Sub Flush() Implements IBuffer.Flush
        ' No-op by default - subclasses may override this to flush to disk at a convenient point.
    End Sub

    ''' <inheritdoc />
    Public MustOverride ReadOnly Property CanRead As Boolean Implements IBuffer.CanRead
    ''' <inheritdoc />
    Public MustOverride ReadOnly Property CanWrite As Boolean Implements IBuffer.CanWrite
    ''' <inheritdoc />
    Public MustOverride ReadOnly Property Capacity As Long Implements IBuffer.Capacity
    ''' <inheritdoc />
    Public MustOverride Function GetExtentsInRange(start As Long, count As Long) As IEnumerable(Of StreamExtent) Implements IBuffer.GetExtentsInRange
    ''' <inheritdoc />
    Public MustOverride Function Read(pos As Long, buffer As Byte(), offset As Integer, count As Integer) As Integer Implements IBuffer.Read
    ''' <inheritdoc />
    Public MustOverride Sub SetCapacity(value As Long) Implements IBuffer.SetCapacity
    ''' <inheritdoc />
    Public MustOverride Sub Write(pos As Long, buffer As Byte(), offset As Integer, count As Integer) Implements IBuffer.Write
End Class
End Namespace
