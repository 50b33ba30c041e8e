' Decodes one fixed-layout deleted-file record from a binary stream, choosing the layout from the
' record size passed to the constructor. TryRead fills all fields in one pass and the properties
' expose them afterwards. GetDriveLetter turns the stored drive number into a letter, which
' replaces the first character of the path when that character was zeroed.
Imports System.IO
Imports System.Text
Imports RENLAVO.Utilities.Extensions

Namespace Shell
    Public Class RecycleDataEntry
        Implements IBinaryTryReadable

        Private ReadOnly encoding As Encoding
        ''' <summary>
        ''' Record length in bytes. Exactly 282 selects the layout with one encoded path. Anything
        ''' larger selects the layout with an ASCII short name and a 520-byte UTF-16 path. Anything
        ''' smaller makes TryRead return False without reading.
        ''' </summary>
        Private ReadOnly size As Integer

        Private entryOffset As Long
        Private _originalFilePath As String
        Private _index As Integer
        Private _driveId As Integer
        Private _deletedDate As Date
        Private _fileSize As UInt32
        Private _removed As Boolean
        Private _shortName As String
        Private _driveLetter As Char

        Public ReadOnly Property OriginalFilePath As String
            Get
                Return Me._originalFilePath
            End Get
        End Property

        Public ReadOnly Property Index As Integer
            Get
                Return Me._index
            End Get
        End Property

        Public ReadOnly Property DriveId As Integer
            Get
                Return Me._driveId
            End Get
        End Property

        Public ReadOnly Property DeletedDate As Date
            Get
                Return Me._deletedDate
            End Get
        End Property

        Public ReadOnly Property IsRemoved As Boolean
            Get
                Return Me._removed
            End Get
        End Property

        Public ReadOnly Property FileSize As UInt32
            Get
                Return Me._fileSize
            End Get
        End Property

        Public ReadOnly Property ShortName As String
            Get
                Return Me._shortName
            End Get
        End Property

        Public Sub New(ByVal encoding As Encoding, ByVal size As Integer)
            If encoding Is Nothing Then
                Throw New ArgumentNullException("encoding")
            End If

            Me.encoding = encoding
            Me.size = size
        End Sub

        Public Function TryRead(reader As System.IO.BinaryReader) As Boolean Implements IBinaryTryReadable.TryRead
            Dim buffer As Byte()

            Try
                Me.entryOffset = reader.BaseStream.Position
                If Me.size = 282 Then
                    buffer = reader.ReadBytes(260)

                    Me._originalFilePath = Me.encoding.GetString(buffer).TrimEnd(ControlChars.NullChar)
                    ' A zero first byte marks the record as removed. That byte belongs to the
                    ' path, so the decoded string begins with a NUL, which the rebuild below
                    ' replaces.
                    Me._removed = buffer(0) = 0

                    Me._index = reader.ReadInt32()
                    Me._driveId = reader.ReadInt32()

                    Me._driveLetter = Me.GetDriveLetter(Me.DriveId)

                    If Me._removed Then
                        ' Example: driveId 2 gives 'C', so the zeroed first character is replaced
                        ' and the path becomes "C" plus the rest. If the whole buffer was zeros,
                        ' TrimEnd leaves an empty string, Substring(1) throws, and TryRead returns
                        ' False.
                        Me._originalFilePath = Me._driveLetter & Me._originalFilePath.Substring(1)
                    End If

                    Me._deletedDate = DateConverter.FromFiletime(reader.ReadInt64())
                    Me._fileSize = reader.ReadUInt32()

                    Return True
                ElseIf Me.size > 282 Then
                    Dim shortNameBuffer As Byte()

                    shortNameBuffer = reader.ReadBytes(260)

                    Me._shortName = System.Text.Encoding.ASCII.GetString(shortNameBuffer).TrimEnd(ControlChars.NullChar)
                    ' In this layout the removed flag comes from the short name, yet the rebuild
                    ' below is applied to the Unicode path.
                    Me._removed = shortNameBuffer(0) = 0
                    Me._index = reader.ReadInt32()
                    Me._driveId = reader.ReadInt32()

                    Me._driveLetter = Me.GetDriveLetter(Me.DriveId)

                    Me._deletedDate = DateConverter.FromFiletime(reader.ReadInt64())
                    Me._fileSize = reader.ReadUInt32()

                    ' 520 bytes of UTF-16 hold at most 260 characters, the same length as the
                    ' short-name buffer.
                    buffer = reader.ReadBytes(520)

                    Me._originalFilePath = System.Text.Encoding.Unicode.GetString(buffer).TrimEnd(ControlChars.NullChar)

                    If Me._removed Then
                        Me._originalFilePath = Me._driveLetter & Me._originalFilePath.Substring(1)
                    End If

                    Return True
                End If

                ' Reached only when size is below 282, and nothing has been read.
                Return False
            Catch
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Only the low byte of the id counts, and it is added to 65, the code of 'A'. Id 0 gives
        ''' 'A', 2 gives 'C', and &amp;H102 also gives 'C'. A low byte above 25 yields a character
        ''' that is not a letter.
        ''' </summary>
        Private Function GetDriveLetter(ByVal driveId As Integer) As Char
            Return Convert.ToChar((driveId And &HFF) + 65)
        End Function

        ''' <summary>
        ''' Reads a block of the given size and returns the text up to the first zero byte.
        ''' </summary>
        Private Function ReadFilePath(ByVal reader As BinaryReader, ByVal size As Integer, ByVal encoding As Encoding) As String
            Dim pos As Integer
            Dim buffer As Byte()
            Dim chunk As Byte()
            Dim filePath As String

            filePath = Nothing

            buffer = New Byte(0) {}

            chunk = reader.ReadBytes(size)
            ' Searches the chunk for a single zero byte. Only a position above zero produces text,
            ' so a zero at the start gives Nothing. The reader advances by size in every case.
            pos = chunk.IndexOf(buffer)
            If pos > 0 Then
                filePath = encoding.GetString(chunk, 0, pos)
            End If

            Return filePath
        End Function

    End Class
End Namespace
