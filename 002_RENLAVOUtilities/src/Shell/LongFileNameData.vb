Option Strict On

Imports System.IO
Imports RENLAVO.Utilities.Extensions

Namespace Shell
''' <summary>
''' Provides the long file name data stored in a file path component. See <see cref="ItemPathComponent" />
''' for more details.
''' </summary>
<DebuggerDisplay("Name = {Name}")>
Public Class LongFileNameData
    Implements IBinaryTryReadable

    ''' <summary>
    ''' This is an absolute position in the reader's stream, not relative to the current position.
    ''' </summary>
    Private ReadOnly _offset As Long

    Private _accessed As DateTime
    Private _created As DateTime
    Private _name As String
    Private _version As Integer

    ''' <summary>
    ''' Creates a new instance of the <see cref="LongFileNameData"/> class with the provided offset.
    ''' </summary>
    ''' <param name="offset">The offset inside a <see cref="BinaryReader" /> to start reading.</param>
    Public Sub New(offset As Long)
        _offset = offset
    End Sub

    ''' <summary>
    ''' Gets the last access time of the path component.
    ''' </summary>
    Public ReadOnly Property Accessed As DateTime
        Get
            Return _accessed
        End Get
    End Property

    ''' <summary>
    ''' Gets the created time of the path component.
    ''' </summary>
    Public ReadOnly Property Created As DateTime
        Get
            Return _created
        End Get
    End Property

    ''' <summary>
    ''' Gets the long file name.
    ''' </summary>
    Public ReadOnly Property Name As String
        Get
            Return _name
        End Get
    End Property

    ''' <summary>
    ''' Gets the version of the long file name data.
    ''' </summary>
    Public ReadOnly Property Version As Integer
        Get
            Return _version
        End Get
    End Property


    ''' <summary>
    ''' Tries to read the long file data from the provided <see cref="BinaryReader"/> object.
    ''' </summary>
    ''' <param name="reader">The <see cref="BinaryReader"/> object.</param>
    ''' <returns>If successful a value of <c>True</c>; otherwise <c>False</c>.</returns>
    Public Function TryRead(reader As BinaryReader) As Boolean _
            Implements IBinaryTryReadable.TryRead
        ' Only a Nothing reader throws. Any later read failure returns False, and fields read
        ' before it keep their values.
        If reader Is Nothing Then
            Throw New ArgumentNullException(NameOf(reader))
        End If

        Try
            reader.BaseStream.Position = _offset
            _version = reader.ReadInt16

            ' &HBEEF0004 is a negative Integer literal in VB, so it matches the signed ReadInt32
            ' result. Reading the value as UInt32 would widen both sides and never compare equal.
            ' On a mismatch Version is already set, but the dates and name are not.
            If reader.ReadInt32 <> &HBEEF0004 Then
                Return False
            End If

            _created = DateConverter.FromWinDos(reader.ReadUInt32)
            _accessed = DateConverter.FromWinDos(reader.ReadUInt32)

            ' This 16-bit value is counted from two bytes before the block start. For example,
            ' offset 20 and value 46 put the name at 20 - 2 + 46 = 64.
            Dim nameOffset = reader.ReadInt16
            reader.BaseStream.Position = _offset - 2 + nameOffset
            _name = reader.ReadNullTerminatedUnicodeString

            Return True
        Catch
            Return False
        End Try
    End Function
End Class
End Namespace
