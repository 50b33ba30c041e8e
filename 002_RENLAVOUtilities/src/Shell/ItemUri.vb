Imports System.IO
Imports RENLAVO.Utilities.Extensions
Imports RENLAVO.Utilities.Shell

Namespace Shell
''' <summary>
''' Provides access to the URI metadata of an item ID list (<see cref="ItemIDList" />.
''' </summary>
Public Class ItemUri

    Private ReadOnly _rootFolder As ItemRootFolder

    Private _codePage As Integer
    Private _flag As Byte
    Private _fragment As String = String.Empty
    Private _uri As String = String.Empty

    Public Sub New(rootFolder As ItemRootFolder)
        _rootFolder = rootFolder
    End Sub

    ''' <summary>
    ''' Gets the code page of the <see cref="Uri" /> property.
    ''' </summary>
    Public ReadOnly Property CodePage As Integer
        Get
            Return _codePage
        End Get
    End Property

    ''' <summary>
    ''' Gets the flag byte of the evaluated item ID list.
    ''' </summary>
    Public ReadOnly Property Flag As Byte
        Get
            Return _flag
        End Get
    End Property

    ''' <summary>
    ''' Gets the fragment used in the Uri.
    ''' </summary>
    Public ReadOnly Property Fragment As String
        Get
            Return _fragment
        End Get
    End Property

    ''' <summary>
    ''' Gets the Uri of the URI metadata.
    ''' </summary>
    Public ReadOnly Property Url As String
        Get
            Return _uri
        End Get
    End Property

    ''' <summary>
    ''' Populates this class instance with the data provided as byte array.
    ''' </summary>
    ''' <param name="data">The data to be used to populate the class instance.</param>
    Public Sub ReadFrom(data As Byte())
        ' Every exception is swallowed. Fields keep whatever was read before the failure, and the
        ' rest keep their defaults.
        Try
            Using br As New BinaryReader(data.ToMemoryStream)
                ' The byte at index 1 is the flag. It is followed by a 4-byte code page at index 2
                ' and the URI as a zero-terminated UTF-16 string from index 6.
                br.BaseStream.Seek(1, SeekOrigin.Begin)
                _flag = br.ReadByte

                _codePage = br.ReadInt32

                _uri = br.ReadNullTerminatedUnicodeString

                ' The last two bytes give the position of an extra block. Only a positive value
                ' causes the fragment to be read.
                br.BaseStream.Seek(-2, SeekOrigin.End)
                Dim offset = br.ReadInt16

                If offset > 0 Then
                    Dim extra As New ExtraUriData(offset)
                    extra.ReadFrom(br)
                    _fragment = extra.Fragment
                End If
            End Using

        Catch
        End Try
    End Sub
End Class
End Namespace
