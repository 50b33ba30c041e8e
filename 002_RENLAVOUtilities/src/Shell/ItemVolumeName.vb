Imports RENLAVO.Utilities.Extensions

Namespace Shell
''' <summary>
''' Provides the volume name of an item. See <see cref="ItemID" /> for more details.
''' </summary>
Public Class ItemVolumeName

    Private ReadOnly _rootFolder As ItemRootFolder
    Private _name As String = String.Empty
    Private _data As Byte()

    Public Sub New(rootFolder As ItemRootFolder)
        _rootFolder = rootFolder
    End Sub

    ''' <summary>
    ''' Gets the volume name.
    ''' </summary>
    Public ReadOnly Property Name As String
        Get
            Return _name
        End Get
    End Property

    ''' <summary>
    ''' Gets the raw data holding the volume name.
    ''' </summary>
    Public ReadOnly Property Data As Byte()
        Get
            Return _data
        End Get
    End Property

    ''' <summary>
    ''' Populates this class instance with the data provided as byte array.
    ''' </summary>
    ''' <param name="data">The data to be used to populate the class instance.</param>
    Public Sub ReadFrom(data As Byte())
        ' On a failure the exception goes to the caller. Name may already be set while Data is
        ' still Nothing.
        Try
            Using br As New IO.BinaryReader(data.ToMemoryStream)
                ' Byte 0 is not read. The name starts at index 1 as zero-terminated UTF-8 (code
                ' page 65001).
                br.BaseStream.Seek(1, IO.SeekOrigin.Begin)

                _name = br.ReadNullTerminatedAnsiString(65001)
                ' Data holds only the bytes that remain after the name, not the whole record.
                _data = br.ReadToEnd()
            End Using
        Catch
            Throw
        End Try
    End Sub
End Class
End Namespace
