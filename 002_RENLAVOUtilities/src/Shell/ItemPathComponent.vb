Option Strict On

Imports System.IO
Imports RENLAVO.Utilities.Extensions

Namespace Shell
''' <summary>
''' Provides access to a file or path component to an item path of an item ID list (<see cref="ItemIDList"/>).
''' </summary>
Public Class ItemPathComponent

    Private ReadOnly _rootFolder As ItemRootFolder

    Private _accessed As DateTime
    Private _fileAttributes As FileAttributes
    Private _created As DateTime
    Private _lastModified As DateTime
    Private _longName As String = String.Empty
    Private _shortName As String = String.Empty
    Private _data As Byte

    Public Sub New(rootFolder As ItemRootFolder)
        _rootFolder = rootFolder
    End Sub

    ''' <summary>
    ''' Gets the last accessed date of the file or path component.
    ''' </summary>
    Public ReadOnly Property Accessed As DateTime
        Get
            Return _accessed
        End Get
    End Property

    Public ReadOnly Property Attributes As FileAttributes
        Get
            Return _fileAttributes
        End Get
    End Property

    ''' <summary>
    ''' Gets the created date of the file or path component.
    ''' </summary>
    Public ReadOnly Property Created As DateTime
        Get
            Return _created
        End Get
    End Property

    ''' <summary>
    ''' Gets the last modified date of the file or path component.
    ''' </summary>
    Public ReadOnly Property LastModified As DateTime
        Get
            Return _lastModified
        End Get
    End Property

    Public ReadOnly Property LongName As String
        Get
            Return _longName
        End Get
    End Property

    Public ReadOnly Property ShortName As String
        Get
            Return _shortName
        End Get
    End Property

    ''' <summary>
    ''' Populates this class instance with the data provided as byte array.
    ''' </summary>
    ''' <param name="data">The data to be used to populate the class instance.</param>
    Public Sub ReadFrom(data As Byte())
        ' An ArgumentOutOfRangeException keeps whatever fields were read before it. Any other
        ' exception goes to the caller.
        Try
            Using br As New BinaryReader(data.ToMemoryStream)
                ' Byte 0 is not read. The byte at index 1 goes into _data, and the four bytes
                ' after it are skipped, so the DOS timestamp starts at index 6 and the attributes
                ' at index 10.
                br.BaseStream.Seek(1, SeekOrigin.Begin)
                _data = br.ReadByte

                br.Skip(4)

                _lastModified = DateConverter.FromWinDos(br.ReadUInt32)
                ' Only 16 attribute bits are stored in the record. The short name follows directly
                ' at index 12.
                _fileAttributes = CType(br.ReadInt16, FileAttributes)

                ' Code page 65001 is UTF-8. The short name ends at a zero byte.
                _shortName = br.ReadNullTerminatedAnsiString(65001)

                ' The last two bytes give the position of the long name block. Zero or a negative
                ' value means there is none, so LongName stays empty and Accessed and Created keep
                ' their defaults.
                br.BaseStream.Seek(-2, SeekOrigin.End)
                Dim offset = br.ReadInt16

                If offset > 0 Then
                    Dim longFileName As New LongFileNameData(offset)
                    longFileName.TryRead(br)

                    _longName = longFileName.Name
                    _accessed = longFileName.Accessed
                    _created = longFileName.Created
                End If
            End Using
        Catch e1 As ArgumentOutOfRangeException
            ' ignore and continue processing
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Rounds value up to the next multiple of blockSize, for example 13 with 8 gives 16, and 16
    ''' stays 16. A blockSize of 0 throws DivideByZeroException.
    ''' </summary>
    Private Function CalculateBlockPadding(value As Long, blockSize As Integer) As Long
        Dim padValue As Long = value
        padValue += CLng((blockSize - (value Mod blockSize)) Mod blockSize)
        Return padValue
    End Function
End Class
End Namespace
